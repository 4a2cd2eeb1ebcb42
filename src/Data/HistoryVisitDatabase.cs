/*
 * Stores visit history records and their result images in local SQLite tables at
 * Constants.DatabasePath. Each data method awaits its table's initializer, which puts a new
 * connection into the shared Database field and ensures the table exists, before it queries,
 * inserts or clears. History saves convert a HistoryVisit into a HistoryVisit_Data row and turn
 * ID-like values into strings. Image saves copy a Result_IMG into a Result_IMG_Data row after
 * trimming a fixed prefix off its Content.
 */
using HealthCare.Models;
using Microsoft.Maui.ApplicationModel.Communication;
using Microsoft.Maui.Controls;
using Microsoft.Maui.Graphics;
using SQLite;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace HealthCare.Data
{
    public class HistoryVisitDatabase
    {

        /// <summary>
        /// Shared by the history and image methods; each initializer call overwrites it with a new
        /// connection.
        /// </summary>
        SQLiteAsyncConnection Database;
        public HistoryVisitDatabase()
        {

        }
        //History_Visit
        public async Task Init_History_Visit()
        {
            // When a connection exists, the table is ensured through it; a new connection is then
            // opened either way and the table is ensured again.
            if (Database != null)
            {
                await Database.CreateTableAsync<HistoryVisit_Data>();
            }
            Database = new SQLiteAsyncConnection(Constants.DatabasePath, Constants.Flags);
            await Database.CreateTableAsync<HistoryVisit_Data>();
        }

        //Lấy hết danh sách lịch sử khám 
        public async Task<List<HistoryVisit_Data>> GetItems_History_Visit_Async()
        {
            await Init_History_Visit();
            // Orders all history rows by RequestDate, descending.
            return await Database.Table<HistoryVisit_Data>().OrderByDescending(r => r.RequestDate).ToListAsync();
        }

        /// <summary>
        /// Exact match on ServicesCode; returns an empty list when nothing matches.
        /// </summary>
        public async Task<List<HistoryVisit_Data>> GetItems_History_Visit_Selected_Async(string ma_dich_vu)
        {
            await Init_History_Visit();
            return await Database.Table<HistoryVisit_Data>().Where(r => r.ServicesCode == ma_dich_vu).ToListAsync();
        }

        /// <summary>
        /// Exact match on GroupCode; returns an empty list when nothing matches.
        /// </summary>
        public async Task<List<HistoryVisit_Data>> GetItems_History_Visit_By_Group_Code_Async(string group_code)
        {
            await Init_History_Visit();
            return await Database.Table<HistoryVisit_Data>().Where(r => r.GroupCode == group_code).ToListAsync();
        }
        /// <summary>
        /// Same as the GroupCode query, but matched on GroupViewCode.
        /// </summary>
        public async Task<List<HistoryVisit_Data>> GetItems_History_Visit_By_Group_View_Code_Async(string group_view_code)
        {
            await Init_History_Visit();
            return await Database.Table<HistoryVisit_Data>().Where(r => r.GroupViewCode== group_view_code).ToListAsync();
        }

        public async Task Delete_History_Visit_Info()
        {
            await Init_History_Visit();
            await Database.DeleteAllAsync<HistoryVisit_Data>();
        }
        /// <summary>
        /// Returns the InsertAsync result, which is the count of rows inserted, normally 1.
        /// </summary>
        public async Task<int> SaveItem_History_Visit_Async(HistoryVisit data)
        {
            await Init_History_Visit();
            HistoryVisit_Data item = new HistoryVisit_Data();
            // ID-like values are stored as text through ToString, so an ID of 42 becomes "42".
            item.ID = data.ID.ToString();
            item.Patients_VisitID = data.Patients_VisitID.ToString();
            item.Healthy_Type = data.Healthy_Type;
            item.Symptoms = data.Symptoms;
            item.Advice = data.Advice;
            item.ServicesName = data.ServicesName;
            item.ServicesCode = data.ServicesCode;
            item.Visit_Services_TypeID = data.Visit_Services_TypeID.ToString();
            item.GroupViewName = data.GroupViewName;
            // The column gets "" when the ToString result is null or empty, and that text
            // otherwise. The same pattern is used for the other ID fields below.
            item.GroupViewID = !(string.IsNullOrEmpty(data.GroupViewID.ToString())) ? data.GroupViewID.ToString() : "";
            item.Services_Type = data.Services_Type;
            item.Doctor_Request = data.Doctor_Request;
            item.RequestDate = data.RequestDate;
            item.DateStart = data.DateStart;
            item.Normal = data.Normal;
            item.Doctor_PerformedID = !(string.IsNullOrEmpty(data.Doctor_PerformedID.ToString())) ? data.Doctor_PerformedID.ToString() : "";
            item.Medical_SecretaryID = !(string.IsNullOrEmpty(data.Medical_SecretaryID.ToString())) ? data.Medical_SecretaryID.ToString() : "";
            item.Services_InfoID = !(string.IsNullOrEmpty(data.Services_InfoID.ToString())) ? data.Services_InfoID.ToString() : "";
            item.ClientSpecialist = data.ClientSpecialist;
            // OrderView goes through ToString with no empty-value fallback.
            item.OrderView = data.OrderView.ToString();
            item.GroupCode = data.GroupCode;
            item.HealthyTypeID = !(string.IsNullOrEmpty(data.HealthyTypeID.ToString())) ? data.HealthyTypeID.ToString() : "";
            item.CreateUser = data.CreateUser;
            item.GroupViewCode = data.GroupViewCode;
            item.AdvicePlus = data.AdvicePlus;
            item.ConcludePlus = data.ConcludePlus;

            return   await Database.InsertAsync(item);
            
        }

        /// <summary>
        /// Same open-and-ensure steps as Init_History_Visit, for the result image table.
        /// </summary>
        async Task Init_Image_History_Visit()
        {
            if (Database != null)
            {
                await Database.CreateTableAsync<Result_IMG_Data>();
            }
            Database = new SQLiteAsyncConnection(Constants.DatabasePath, Constants.Flags);
            await Database.CreateTableAsync<Result_IMG_Data>();
        }
        /// <summary>
        /// Clears all result image rows while keeping the table.
        /// </summary>
        public async Task Delete_Image_History_Visit_Info()
        {
            await Init_Image_History_Visit();
            await Database.DeleteAllAsync<Result_IMG_Data>();
        }

        public async Task SaveItem__IMG_History_Visit_Async(Result_IMG data)
        {
            await Init_Image_History_Visit();
            Result_IMG_Data item = new Result_IMG_Data();
            item.ID = data.ID;
            item.VisitCode = data.VisitCode;
            item.PatientName = data.PatientName;
            item.Note = data.Note;
            item.CreateDate = data.CreateDate;
            item.CreateUser = data.CreateUser;
            item.RemovedDate = data.RemovedDate;
            item.RemovedUser = data.RemovedUser;
            // Content must be non-null and hold at least 23 characters, or Substring throws before
            // the insert. A value of exactly 23 characters stores an empty string.
            item.Content = data.Content.Substring(23); //strip off the first 23 for the base64
            await Database.InsertAsync(item);

        }
        public async Task<List<Result_IMG_Data>> GetItems_IMG_History_Visit_Async()
        {
            await Init_Image_History_Visit();
            // Orders all image rows by CreateDate, descending.
            return await Database.Table<Result_IMG_Data>().OrderByDescending(r=>r.CreateDate).ToListAsync();
        }

    }
}
