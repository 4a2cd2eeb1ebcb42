namespace HealthCare.Models
{
    /// <summary>
    /// Summary of one prescription as listed for the patient; the doctor is carried as a display
    /// name, not an ID.
    /// </summary>
    public class Prescription
    {
        public int ID { get; set; }

        // Thông tin bác sĩ tạo đơn thuốc 
        public string DoctorFullName { get; set; }

        // Ngày tạo đơn thuốc
        public string CreateDate { get; set; }

        // Kết quả (mô tả đơn thuốc)
        public string Result { get; set; }

        // Mã ICD chẩn đoán.
        public string ICD_Other { get; set; }
    }
}
