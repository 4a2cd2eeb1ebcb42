/*
 * Holds one test-result line entirely as strings: order and patient identifiers, test codes and
 * name, the result with its normal range, unit and abnormal flag, timestamps, comments and
 * ordering fields.
 */
namespace HealthCare.Models
{
    public class Item_Data_Xet_Nghiem
    {
        public string Seq { get; set; }
        public string DateOrder { get; set; }
        public string PID { get; set; }
        public string Pname { get; set; }
        /// <summary>
        /// Age is stored as text, so numeric checks on it need parsing first.
        /// </summary>
        public string Age { get; set; }
        public string Sex { get; set; }
        public string ObjectID { get; set; }
        public string Address { get; set; }
        public string DiagID { get; set; }
        public string OrderID { get; set; }
        public string TestCodeHIS { get; set; }
        public string TestCode { get; set; }
        public string TestName { get; set; }
        public string LoaiXN { get; set; }
        /// <summary>
        /// Result, NormalRange and Abnormal are all strings, so any range check must parse them
        /// first rather than rely on their type.
        /// </summary>
        public string Result { get; set; }
        public string NormalRange { get; set; }
        public string Unit { get; set; }
        public string Abnormal { get; set; }
        public string Resulttime { get; set; }
        public string PComment { get; set; }
        public string RComment { get; set; }
        /// <summary>
        /// PrintOrder and SortOrder are strings, so sorting by them is textual: "10" comes before
        /// "9" unless both are parsed to numbers first.
        /// </summary>
        public string PrintOrder { get; set; }
        public string SortOrder { get; set; }
        public string LoaiDangKy { get; set; }
        public string Category { get; set; }
        public string CategoryName { get; set; }
        public string CateGroupID { get; set; }
        public string Para { get; set; }
        public string InputSource { get; set; }
        public string PatientServiceID { get; set; }
        public string CollectTime { get; set; }
        public string ReceiveTime { get; set; }
        public string UserUpload { get; set; }
        public string UploadTime { get; set; }
        public string PrintCount { get; set; }
    }
}
