namespace HealthCare.Models
{
    /// <summary>
    /// One service line of a receipt (SoPhieu); amounts are formatted text.
    /// </summary>
    public class Medical_Card_Detail_Phieu_Thu
    {
        public string SoPhieu { get; set; }
        public string TenDichVu { get; set; }
        public string DonGia { get; set; }
        public string SoLuong { get; set; }
        public string ThanhTien { get; set; }
    }
}
