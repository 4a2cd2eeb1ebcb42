/*
 * Defines a gateway entry of module name, URL and header, a visit-history record of string fields,
 * a SQLite-storable copy of that record, and a code-and-message result. HistoryVisit and
 * HistoryVisit_Data carry the same properties, so storing a record locally means copying each
 * field across, and any new field must be added to both to keep them matching.
 */
namespace HealthCare.Models
{
    public class GetWayResult
    {
        public string modulename { get; set; }
        public string url { get; set; }
        public string header { get; set; }
    }

    public class HistoryVisit
    {
        public string ID { get; set; }
        public string Patients_VisitID { get; set; }
        public string Healthy_Type { get; set; }
        public string Symptoms { get; set; }
        public string Advice { get; set; }
        public string ServicesName { get; set; }
        public string ServicesCode { get; set; }
        public string Visit_Services_TypeID { get; set; }
        public string GroupViewName { get; set; }
        public string GroupViewID { get; set; }
        public string Services_Type { get; set; }
        public string Doctor_Request { get; set; }
        public string RequestDate { get; set; }
        /// <summary>
        /// RequestDate and DateStart are strings, so sorting visits by them is textual unless
        /// parsed: "10/01" sorts before "9/01".
        /// </summary>
        public string DateStart { get; set; }
        public string Normal { get; set; }
        public string Doctor_PerformedID { get; set; }
        public string Medical_SecretaryID { get; set; }
        public string Services_InfoID { get; set; }
        public string ClientSpecialist { get; set; }
        public string OrderView { get; set; }
        public string GroupCode { get; set; }
        public string HealthyTypeID { get; set; }
        public string CreateUser { get; set; }
        public string GroupViewCode { get; set; }
        public string AdvicePlus { get; set; }
        public string ConcludePlus { get; set; }
    }

    /// <summary>
    /// HistoryVisit_Data is the table form; sqlite-net maps each public property to a column by
    /// name, so renaming a property changes the stored schema.
    /// </summary>
    public class HistoryVisit_Data
    {
        /// <summary>
        /// Id_Table is the local row key assigned by SQLite on insert; it is separate from ID,
        /// which keeps the record's own identifier as text and is not constrained to be unique in
        /// the table.
        /// </summary>
        [SQLite.PrimaryKey, SQLite.AutoIncrement]
        public int Id_Table { get; set; }
        public string ID { get; set; }
        public string Patients_VisitID { get; set; }
        public string Healthy_Type { get; set; }
        public string Symptoms { get; set; }
        public string Advice { get; set; }
        public string ServicesName { get; set; }
        public string ServicesCode { get; set; }
        public string Visit_Services_TypeID { get; set; }
        public string GroupViewName { get; set; }
        public string GroupViewID { get; set; }
        public string Services_Type { get; set; }
        public string Doctor_Request { get; set; }
        public string RequestDate { get; set; }
        public string DateStart { get; set; }
        public string Normal { get; set; }
        public string Doctor_PerformedID { get; set; }
        public string Medical_SecretaryID { get; set; }
        public string Services_InfoID { get; set; }
        public string ClientSpecialist { get; set; }
        public string OrderView { get; set; }
        public string GroupCode { get; set; }
        public string HealthyTypeID { get; set; }
        public string CreateUser { get; set; }
        public string GroupViewCode { get; set; }
        public string AdvicePlus { get; set; }
        public string ConcludePlus { get; set; }
    }

    public class Result_History_Visit
    {
        /// <summary>
        /// Code is an int status paired with the Mess text.
        /// </summary>
        public int Code { get; set; }
        public string Mess { get; set; }
    }
}
