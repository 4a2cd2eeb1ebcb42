/*
 * Defines two flat records: a wide one that mixes string identifiers with a bool Normal and an int
 * IMG_InfoID, and a small GetByImgInfoId entry that pairs an image ID with content.
 */
namespace HealthCare.Models
{
    public class GetPatientInfoLis_DT
    {
        public string VisitCode { get; set; }
    public string FullName { get; set; }
    public string Patients_VisitID { get; set; }
    public string Services_InfoID { get; set; }
    public string Visit_Services_TypeID { get; set; }
    public string Medical_SecretaryID { get; set; }
    public string ICD_InfoID { get; set; }
    public string Code { get; set; }
    public string Name { get; set; }
    public string IDCard { get; set; }
    public string Phone { get; set; }
    public string Email { get; set; }
    public string Address { get; set; }
    public string Advice { get; set; }
    public string Symptoms { get; set; }
    public string Conclude { get; set; }
    /// <summary>
    /// ID and most other identifiers here are strings, while IMG_InfoID is an int, so matching
    /// across them needs parsing, e.g. int.Parse("7") before comparing with IMG_InfoID 7.
    /// </summary>
    public string ID { get; set; }
    public string Patient_Visit_ServiceID { get; set; }
    public string CheckIN { get; set; }
    public string DateStart { get; set; }
    public string DateEnd { get; set; }
    public string Healthy_TypeID { get; set; }
    public string LIS_Form_InfoID { get; set; }
    /// <summary>
    /// Normal is a non-nullable bool, so an unset value reads as false and cannot be told apart
    /// from an explicit false.
    /// </summary>
    public bool Normal { get; set; }
    public string Content { get; set; }
    public string Result { get; set; }
    public string Doctor_PerformedID { get; set; }
    public string Note { get; set; }
    public string Status { get; set; }
    public int IMG_InfoID { get; set; }
    public string Header { get; set; }
    public string URL { get; set; }
    public string Doctor_Performed { get; set; }
}

/// <summary>
/// GetByImgInfoId has the same int ID, IMG_InfoID and Content shape as Item_IMG_SA_DT, without its
/// Count.
/// </summary>
public class GetByImgInfoId
{
    public int ID { get; set; }
    public int IMG_InfoID { get; set; }
    public string Content { get; set; }
}
}
