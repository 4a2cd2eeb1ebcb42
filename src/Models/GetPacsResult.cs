/*
 * Describes one result entry: an int ID, a URL, report text fields, and several properties typed
 * as object.
 */
namespace HealthCare.Models
{
    public class GetPacsResult
    {
        public int ID { get; set; }
        public string Url { get; set; }
        /// <summary>
        /// The object-typed properties accept any runtime value, so code reading FullName,
        /// VisitCode or SnaptDate must check or convert the type before use.
        /// </summary>
        public object FullName { get; set; }
        public object VisitCode { get; set; }
        public object SnaptDate { get; set; }
        public object BirthDay { get; set; }
        public object SnaptCode { get; set; }
        public object EfilmType { get; set; }
        public object Name { get; set; }
        public object Code { get; set; }
        public object DesciptionHealth { get; set; }
        public string Symptoms { get; set; }
        public string Conclude { get; set; }
        public string Advice { get; set; }
        /// <summary>
        /// Normal is a string here, unlike the bool Normal in GetPatientInfoLis_DT, so mapping
        /// between the two needs a conversion.
        /// </summary>
        public string Normal { get; set; }
        public string DateResult { get; set; }
    }
}
