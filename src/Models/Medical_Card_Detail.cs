/*
 * Defines two flat records: a short entry of ID, SoPhieu, NgayThu, SoTien and BenhNhan strings,
 * and a usage-detail row with bill identifiers, dates, product and money fields.
 */
namespace HealthCare.Models
{
    public class Medical_Card_Detail
    {
        public string ID { get; set; }
        public string SoPhieu { get; set; }
        public string NgayThu { get; set; }
        public string SoTien { get; set; }
        public string BenhNhan { get; set; }
    }

    public class MedicalCardUseDetail
    {
        public string BillID { get; set; }
        public string BillCode { get; set; }
        public string DateBill { get; set; }
        public string DateBillFull { get; set; }
        public string Revenue_TypeID { get; set; }
        public string FullName { get; set; }
        public string BillType { get; set; }
        /// <summary>
        /// ValueUse is the only double; Amount, IntoMoney and AffterDiscount stay strings and must
        /// be parsed before being summed with it.
        /// </summary>
        public double ValueUse { get; set; }
        public string PaymentCode { get; set; }
        public string ProductName { get; set; }
        public string AffterDiscount { get; set; }
        public string Amount { get; set; }
        public string IntoMoney { get; set; }
    }
}
