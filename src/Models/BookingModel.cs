/*
 * Data shapes for booking and the screens around it: the gateway request envelope, booking records
 * and input payloads, rows returned by booking lists, local SQLite table rows, and health, package
 * and measurement records. None of the classes hold logic. Outside Booking_Info, dates travel as
 * strings, so callers parse and format them. The *_Table classes carry sqlite-net attributes and a
 * local auto-increment key that is kept apart from the server id they store.
 */
using System;
using System.Collections.Generic;

namespace HealthCare.Models
{
    /// <summary>
    /// Pairs a key with its initialization vector, both held as strings.
    /// </summary>
    public class AESKey
    {
        public string Key { get; set; }
        public string IV { get; set; }
    }

    /// <summary>
    /// The services post this envelope for every call. url is the full downstream address, query
    /// string included. json is the request body as a string, and it is empty for reads. The whole
    /// object is serialized again before posting, so any body ends up encoded twice.
    /// </summary>
    public class APIObject
    {
        public string url { get; set; }
        public string json { get; set; }
    }

    #region MODEL
    /// <summary>
    /// Response wrapper for booking lists. If the response omits data, Json.NET leaves it null
    /// rather than empty.
    /// </summary>
    public class BookObject
    {
        public int code { get; set; }
        public string message { get; set; }
        public string status { get; set; }
        public List<List_Data_Book> data { get; set; }
    }

    /// <summary>
    /// Full booking record with navigation objects next to their keys. Booking_ResourceID and
    /// Booking_StatusID are non-nullable and default to 0, while the user, doctor and visit ids and
    /// every time field are nullable.
    /// </summary>
    public class Booking_Info
    {
        public int ID { get; set; }
        public Booking_Resource Booking_Resource { get; set; }
        public int Booking_ResourceID { get; set; }
        public int? User_BookingID { get; set; }
        public string FullName { get; set; }
        public bool? Relatives { get; set; }
        public int? Visit_TypeID { get; set; }
        public string DescriptionHealth { get; set; }
        public int? Request_DoctorID { get; set; }
        public string RequestNote { get; set; }
        public DateTime? BookingTime { get; set; }
        public int? Confirm_UserID { get; set; }
        public DateTime? Confirm_Time { get; set; }
        public string Confirm_Note { get; set; }
        public Booking_Status Booking_Status { get; set; }
        public int Booking_StatusID { get; set; }
        public string StatusRow { get; set; }
        public string CreateUser { get; set; }
        public DateTime? CreateDate { get; set; }
        public string EditedUser { get; set; }
        public DateTime? EditedDate { get; set; }
        public string RemovedUser { get; set; }
        public DateTime? RemovedDate { get; set; }
    }
    #endregion

    #region  MODEL_PUT_POST
    /// <summary>
    /// Flat input for booking posts and status changes. ID, Booking_StatusID and Client_ProjectCode
    /// are ints, so they serialize as 0 when they are not set.
    /// </summary>
    public class Data_Input
    {
        public string Date { get; set; }
        public string Patients_InfoID { get; set; }
        public int Client_ProjectCode { get; set; }
        public string Patients_Name { get; set; }
        public string IDBookingClient { get; set; }
        public string Note { get; set; }
        public bool Relative { get; set; }
        public string Type { get; set; }
        public int ID { get; set; }
        public int Booking_StatusID { get; set; }
        public string Status { get; set; }
    }
    #endregion

    #region  MODEL_PUT_BOOKING_INFO
    /// <summary>
    /// Booking update payload: one info item plus a list of Info_Nguoi_Than_Put entries.
    /// </summary>
    public class Book_Info_Input
    {
        public Item_Book_Info_Input info { get; set; }
        public List<Info_Nguoi_Than_Put> list { get; set; }
    }
    /// <summary>
    /// Relatives is text here, not the bool? used in Booking_Info, and every date is a string.
    /// </summary>
    public class Item_Book_Info_Input
    {
        public string Relatives { get; set; }
        public int Visit_TypeID { get; set; }
        public string Type { get; set; }
        public string DescriptionHealth { get; set; }
        public string BookingTime { get; set; }
        public int Booking_ResourceID { get; set; }
        public string FullName { get; set; }
        public string ID { get; set; }
        public int Booking_StatusID { get; set; }
        public string OPD_PatientID { get; set; }
        public string RequestNote { get; set; }
        public string Sex { get; set; }
        public string Phone { get; set; }
        public string Address { get; set; }
        public string Birthday { get; set; }
        public string Email { get; set; }
        public string PackageCode { get; set; }
        public string Company_InfoID { get; set; }
    }
    #endregion

    #region  MODEL_PETHOD_GET
    /// <summary>
    /// Row of BookObject.data. Dates arrive already formatted as strings, while Relatives is a real
    /// bool.
    /// </summary>
    public class List_Data_Book
    {
        public int History_BookingID { get; set; }
        public string ID { get; set; }
        public string BookingTime { get; set; }
        public string FullName { get; set; }
        public bool Relatives { get; set; }
        public string CreateDate { get; set; }
        public string BookingStatus { get; set; }
        public string DescriptionHealth { get; set; }
        public string VisitName { get; set; }
        public string ProjectCode { get; set; }
        public string Address { get; set; }
        public string ImgCompany { get; set; }
        public string ClientVisit { get; set; }
    }

    public class List_Data_Book_SHC
    {
        public int ID { get; set; }
        public string FullName { get; set; }
        public string Relatives { get; set; }
        public int Visit_TypeID { get; set; }
        public string CreateDate { get; set; }
        public string VisitName { get; set; }
        public string BookingTime { get; set; }
        public string DescriptionHealth { get; set; }
        public string RequestNote { get; set; }
        public int Booking_StatusID { get; set; }
        public string BookingStatus { get; set; }
        public string UserConfirm { get; set; }
        public string Confirm_Time { get; set; }
    }

    public class List_Data_Book_Table
    {
        /// <summary>
        /// SQLite assigns this key on insert. It is the only key, so the server ID may repeat
        /// across rows.
        /// </summary>
        [SQLite.PrimaryKey, SQLite.AutoIncrement]
        public int Id_Table { get; set; }
        public int ID { get; set; }
        public string BookingTime { get; set; }
        public string BookingDate { get; set; }
        public string FullName { get; set; }
        public string CreateDate { get; set; }
        public string BookingStatus { get; set; }
        public string DescriptionHealth { get; set; }
        public string VisitName { get; set; }
    }

    /// <summary>
    /// Same shape as Info_Nguoi_Than_Table but without sqlite-net attributes, so Id_Table is a
    /// plain number here.
    /// </summary>
    public class Info_Nguoi_Than
    {
        public int Id_Table { get; set; }
        public string Id { get; set; }
        public string fullName { get; set; }
        public string gender { get; set; }

        public string phone { get; set; }
        public string note { get; set; }
        public string birthday { get; set; }
    }

    public class Info_Nguoi_Than_Table
    {
        [SQLite.PrimaryKey, SQLite.AutoIncrement]
        public int id_table { get; set; }
        public string id { get; set; }
        public string fullName { get; set; }
        public string gender { get; set; }
        public string phone { get; set; }
        public string note { get; set; }
        public string birthday { get; set; }

    }
    #endregion

    #region MODEL_PETHOD_PUT
    /// <summary>
    /// Keyed by the integer ID. Every condition is a free string, so its wording is up to sender
    /// and server.
    /// </summary>
    public class Data_Put_Update_Patient_Health
    {

        public int ID { get; set; }
        public string DrugAllergy { get; set; }
        public string Prehistoric { get; set; }
        public string HepatitisB { get; set; }
        public string HepatitisC { get; set; }
        public string Tuberculosis { get; set; }
        public string Surgery { get; set; }
        public string HIV { get; set; }
    }
    #endregion

    #region MODEL_ARTICNLE
    /// <summary>
    /// CompanyID is a string, while Labor_Contract_PackageID is an int.
    /// </summary>
    public class Data_Goi_Kham
    {
       
        public int Labor_Contract_PackageID { get; set; }
        public string PackageCode { get; set; }
        public string PackageName { get; set; }
        public string LaborCode { get; set; }
        public string LaborName { get; set; }
        public string CompanyCode { get; set; }
        public string CompanyName { get; set; }
        public string CompanyID { get; set; }

    }

    /// <summary>
    /// Every field is a string, bmi included, so any arithmetic needs parsing first.
    /// </summary>
    public class Article
    {
        public string bmi { get; set; }
        public string bmi_result { get; set; }
        public string ngay { get; set; }
        public string chieu_cao { get; set; }
        public string can_nang { get; set; }
        public string dia_chi { get; set; }
    }

    public class Source
    {
        public string name { get; set; }
        public string url { get; set; }
    } 
    #endregion
}
