/*
 * Keeps the app's local SQLite data: login credentials, visit history, API settings and user
 * project rows, all through one shared connection field. Every public method first awaits one of
 * the Init_ helpers, which opens a connection to Constants.DatabasePath and makes sure the tables
 * it needs exist, and then runs a single query or write. Visit history is read back newest first
 * through Newest_First, which MainDatabase also uses. Delete_Login_Info clears most tables in one
 * pass, but Api_Info_Data rows survive it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using HealthCare.Models;
using HealthCare.Data;
using SQLite;
using HealthCare;
using System.Data.SqlTypes;
using Microsoft.Maui.Storage;

namespace HealthCare.Data
{
    public class LoginDatabase
    {
        /// <summary>
        /// Set by each Init_ helper; every method reads it only after awaiting one of them.
        /// </summary>
        SQLiteAsyncConnection Database;

        /// <summary>
        /// Creates every table this class reads except Api_Info_Data, so any later query finds its
        /// table. CreateTableAsync in sqlite-net leaves an existing table and its rows in place, so
        /// repeating it on every call is harmless.
        /// </summary>
        async Task Init_Login_Info()
        {
            if (Database != null)
            {
                await Database.CreateTableAsync<Info_Login_Data>();
            }

            Database = new SQLiteAsyncConnection(Constants.DatabasePath, Constants.Flags);

            await Database.CreateTableAsync<Info_Login_Data>();
            await Database.CreateTableAsync<HistoryVisit_Data>();
            await Database.CreateTableAsync<History_Visit_Data>();
            await Database.CreateTableAsync<User_Project_Data>();
            await Database.CreateTableAsync<List_Data_Book_Table>();
            await Database.CreateTableAsync<Info_Nguoi_Than_Table>();
            await Database.CreateTableAsync<Data_Info_Doctor_Table>();
            await Database.CreateTableAsync<Booking_Info_Relative_Table>();
            await Database.CreateTableAsync<Result_IMG_Data>();
        }

        public async Task<Info_Login_Data> GetItems_Login_Info_Async()
        {
            await Init_Login_Info();
            // Returns the first stored login row, or null when none is saved. No ordering is
            // applied, so with several usernames stored the row is not picked by date.
            return await Database.Table<Info_Login_Data>().FirstOrDefaultAsync();
        }

        /// <summary>
        /// Empties every table Init_Login_Info creates, including visit history and doctor data,
        /// but not Api_Info_Data, so API settings outlast this reset.
        /// </summary>
        public async Task Delete_Login_Info()
        {
            await Init_Login_Info();
            await Database.DeleteAllAsync<Info_Login_Data>();
            await Database.DeleteAllAsync<HistoryVisit_Data>();
            await Database.DeleteAllAsync<History_Visit_Data>();
            await Database.DeleteAllAsync<User_Project_Data>();
            await Database.DeleteAllAsync<List_Data_Book_Table>();
            await Database.DeleteAllAsync<Info_Nguoi_Than_Table>();
            await Database.DeleteAllAsync<Booking_Info_Relative_Table>();
            await Database.DeleteAllAsync<Result_IMG_Data>();
            await Database.DeleteAllAsync<Data_Info_Doctor_Table>();
        }

        /// <summary>
        /// Works as an upsert keyed on username: an existing row gets the new password and today's
        /// date, otherwise a new row is inserted. Both paths return the sqlite-net count of rows
        /// written, which is 1 on success.
        /// </summary>
        public async Task<int> SaveItem_Login_Async(string username, string password)
        {
            await Init_Login_Info();

            var r = await Database.Table<Info_Login_Data>().FirstOrDefaultAsync(r => r.UserName == username);
            if (r != null)
            {
                r.Password = password;
                // NgayLogin holds the date as short-date text in the current culture, not as a
                // DateTime.
                r.NgayLogin = DateTime.Now.ToShortDateString();
                return await Database.UpdateAsync(r);
            }

            return await Database.InsertAsync(new Info_Login_Data()
            {
                UserName = username,
                Password = password,
                NgayLogin = DateTime.Now.ToShortDateString()
            });
        }


        /// <summary>
        /// Creates only the History_Visit_Data table, which is all the visit-history methods need.
        /// </summary>
        async Task Init_History_Visit()
        {
            if (Database != null)
            {
                await Database.CreateTableAsync<History_Visit_Data>();
            }

            Database = new SQLiteAsyncConnection(Constants.DatabasePath, Constants.Flags);
            await Database.CreateTableAsync<History_Visit_Data>();
        }

        public async Task<History_Visit_Data> GetItems_History_Visit_Async()
        {
            await Init_History_Visit();
            // Returns the first row in table order, not the newest one;
            // GetLast_Item_History_Visit_Async gives the newest.
            return await Database.Table<History_Visit_Data>().FirstOrDefaultAsync();
        }


        public async Task<History_Visit_Data> GetLast_Item_History_Visit_Async()
        {
            // Takes the head of the newest-first list, so this is the visit with the largest
            // numeric id, or null when the history is empty.
            return (await GetDatas_History_Visit_Async()).FirstOrDefault();
        }

        public async Task Delete_History_Visit()
        {
            await Init_History_Visit();
            await Database.DeleteAllAsync<History_Visit_Data>();
        }


        public async Task<List<History_Visit_Data>> GetDatas_History_Visit_Async()
        {
            await Init_History_Visit();
            // Loads all rows and sorts them in memory, because the numeric order of text ids
            // cannot be expressed as a plain string order in the query.
            return Newest_First(await Database.Table<History_Visit_Data>().ToListAsync());
        }

        /// <summary>
        /// Newest visit first: the ids are numbers kept as text, so a longer id is the larger one.
        /// </summary>
        internal static List<History_Visit_Data> Newest_First(IEnumerable<History_Visit_Data> items)
        {
            // Example ids "9", "10", "2": lengths 1, 2, 1 put "10" first, then ordinal descending
            // puts "9" before "2", giving 10, 9, 2. A null id counts as length 0 and sorts last.
            return items
                .OrderByDescending(r => r.ID_History_Visit?.Length ?? 0)
                .ThenByDescending(r => r.ID_History_Visit, StringComparer.Ordinal)
                .ToList();
        }


        /// <summary>
        /// Copies the API visit into a local row and always inserts it; nothing checks whether the
        /// same visit is already stored.
        /// </summary>
        public async Task SaveItem_History_Visit_Async(historyvisti_byidpatient item)
        {
            await Init_History_Visit();

            History_Visit_Data history_Visit_Data = new History_Visit_Data();
            // The id is stored as text, and Newest_First compares its length and then its
            // characters to get numeric order back.
            history_Visit_Data.ID_History_Visit = item.ID.ToString();
            history_Visit_Data.ProjectCode = item.ProjectCode;
            history_Visit_Data.ClientVisit = item.ClientVisit;
            history_Visit_Data.Date = item.Date;
            history_Visit_Data.Patients_Name = item.Patients_Name;
            history_Visit_Data.CodeVisitClient = item.CodeVisitClient;
            history_Visit_Data.IDVisitClient = item.IDVisitClient;
            history_Visit_Data.VisitTypeName = item.VisitTypeName;
            history_Visit_Data.Address = item.Address;
            history_Visit_Data.ImgCompany = item.ImgCompany;
            history_Visit_Data.Weight = item.Weight;
            history_Visit_Data.Height = item.Height;
            history_Visit_Data.BMI_Result = item.BMI_Result;
            history_Visit_Data.BMI_Info = item.BMI_Info;
            history_Visit_Data.Header = item.Header;
            history_Visit_Data.IDKey = item.IDKey;
            history_Visit_Data.URL = item.URL;
            await Database.InsertAsync(history_Visit_Data);
        }


        #region +++ - Api Info - +++

        /// <summary>
        /// Creates only Api_Info_Data, the one table Init_Login_Info does not create.
        /// </summary>
        async Task Init_Api_Info()
        {
            if (Database != null)
            {
                await Database.CreateTableAsync<Api_Info_Data>();
            }

            Database = new SQLiteAsyncConnection(Constants.DatabasePath, Constants.Flags);
            await Database.CreateTableAsync<Api_Info_Data>();
        }


        public async Task<List<Api_Info_Data>> GetItems_Api_Async()
        {
            await Init_Api_Info();
            return await Database.Table<Api_Info_Data>().ToListAsync();
        }

        public async Task<List<Api_Info_Data>> GetItems_Api_Async(string database_info)
        {
            await Init_Api_Info();
            // Returns an empty list, not null, when no row has that DatabaseInfo.
            return await Database.Table<Api_Info_Data>().Where(r => r.DatabaseInfo == database_info).ToListAsync();
        }


        public async Task<Api_Info_Data> GetItem_Api_Async(int id)
        {
            await Init_Api_Info();
            // Null when no row has this id.
            return await Database.Table<Api_Info_Data>().Where(i => i.ID == id).FirstOrDefaultAsync();
        }


        /// <summary>
        /// An ID of 0 marks an unsaved item, which is inserted; any other id is updated in place.
        /// If that row is not stored, nothing is updated and the result is 0.
        /// </summary>
        public async Task<int> SaveItem_Api_Async(Api_Info_Data item)
        {
            await Init_Api_Info();

            if (item.ID != 0)
            {
                return await Database.UpdateAsync(item);
            }

            return await Database.InsertAsync(item);
        }


        public async Task<int> DeleteItem_Api_Async(Api_Info_Data item)
        {
            await Init_Api_Info();
            // Returns the number of rows removed.
            return await Database.DeleteAsync(item);
        }

        public async Task Delete_Api_Async()
        {
            await Init_Api_Info();
            // The only method that clears API settings, since Delete_Login_Info leaves this table
            // alone.
            await Database.DeleteAllAsync<Api_Info_Data>();
        }
        #endregion


        #region +++ - User Project - +++

        /// <summary>
        /// Creates only User_Project_Data.
        /// </summary>
        async Task Init_User_Project()
        {
            if (Database != null)
            {
                await Database.CreateTableAsync<User_Project_Data>();
            }

            Database = new SQLiteAsyncConnection(Constants.DatabasePath, Constants.Flags);
            await Database.CreateTableAsync<User_Project_Data>();
        }


        public async Task<List<User_Project_Data>> GetItems_User_Project_Async()
        {
            await Init_User_Project();
            return await Database.Table<User_Project_Data>().ToListAsync();
        }


        public async Task<User_Project_Data> GetItem_User_Project_Async(string project_code)
        {
            await Init_User_Project();
            // Returns the first match or null, while the string overload of
            // GetItems_User_Project_Async returns all matches.
            return await Database.Table<User_Project_Data>().FirstOrDefaultAsync(r => r.ProjectCode == project_code);
        }


        public async Task<List<User_Project_Data>> GetItems_User_Project_Async(string project_code)
        {
            await Init_User_Project();
            return await Database.Table<User_Project_Data>().Where(r => r.ProjectCode == project_code).ToListAsync();
        }


        public async Task<User_Project_Data> GetItem_User_Project_Async(int id)
        {
            await Init_User_Project();
            return await Database.Table<User_Project_Data>().Where(i => i.ID == id).FirstOrDefaultAsync();
        }


        /// <summary>
        /// Same rule as SaveItem_Api_Async: ID 0 inserts, any other id updates.
        /// </summary>
        public async Task<int> SaveItem_User_Project_Async(User_Project_Data item)
        {
            await Init_User_Project();

            if (item.ID != 0)
            {
                return await Database.UpdateAsync(item);
            }

            return await Database.InsertAsync(item);
        }


        public async Task<int> DeleteItem_User_Project_Async(User_Project_Data item)
        {
            await Init_User_Project();
            return await Database.DeleteAsync(item);
        }
        #endregion
    }


}
