/*
 * Defines three flat records: one mixing int, string and object-typed fields, a counted content
 * entry keyed by IMG_InfoID, and a mostly string variant that adds Conclude and Advice text.
 */
namespace HealthCare.Models
{
    public class Items_SA_DT
    {
		public string ServicesName { get; set; }
		/// <summary>
		/// Normal, IMG_InfoID, Content and the signature fields are typed object, so readers must
		/// check the runtime type; IMG_InfoID here is not the int used in Item_IMG_SA_DT.
		/// </summary>
		public object Normal { get; set; }
		public int Patients_VisitID { get; set; }
		public int ID { get; set; }
		public string FullName { get; set; }
		public string VisitCode { get; set; }
		public string Birthday { get; set; }
		public int Sex_InfoID { get; set; }
		public string Address { get; set; }
		public string IDCard { get; set; }
		public int Services_InfoID { get; set; }
		public string CompanyName { get; set; }
		public object Medical_Secretary_Sign { get; set; }
		public object DoctorName { get; set; }
		public object Medical_SecretaryName { get; set; }
		public object ImgSign { get; set; }
		public object IMG_InfoID { get; set; }
		public object Content { get; set; }
		public object Note { get; set; }
		public object Result { get; set; }
	}

    public class Item_IMG_SA_DT
    {
        /// <summary>
        /// Count is an extra int next to the ID, IMG_InfoID and Content shape shared with
        /// GetByImgInfoId.
        /// </summary>
        public int Count { get; set; }
        public int ID { get; set; }
        public int IMG_InfoID { get; set; }
        public string Content { get; set; }
    }

    public class Item_DT_KX_TL
{
    public string ServicesName { get; set; }
    public string Normal { get; set; }
    public string ID { get; set; }
    public string FullName { get; set; }
    public string VisitCode { get; set; }
    public string Birthday { get; set; }
    /// <summary>
    /// Sex_InfoID and Services_InfoID are strings here but ints in Items_SA_DT, so converting
    /// between the two records needs parsing.
    /// </summary>
    public string Sex_InfoID { get; set; }
    public string Address { get; set; }
    public string IDCard { get; set; }
    public string Services_InfoID { get; set; }
    public string CompanyName { get; set; }
    public string Conclude { get; set; }
    public string Advice { get; set; }
    public object Symptoms { get; set; }
    public object Medical_Secretary_Sign { get; set; }
    public string DoctorName { get; set; }
    public object Medical_SecretaryName { get; set; }
    public string ImgSign { get; set; }
}
}
