/*
 * Keeps local SQLite copies of bookings, relatives and booking relatives in the file at
 * Constants.DatabasePath, with one table per model type. Each data method first awaits a private
 * initializer, which opens a new SQLiteAsyncConnection into the shared Database field and creates
 * its table if missing. The method then runs one query, insert or delete. Save methods copy an
 * incoming model field by field into a table row and insert it. Delete methods either clear a
 * whole table or remove one matched row.
 */
using HealthCare.Models;
using Microsoft.Maui.ApplicationModel.Communication;
using Microsoft.Maui.Controls;
using Microsoft.Maui.Graphics;
using SQLite;
using System;
using System.Collections.Generic;
using System.Reflection.Metadata;
using System.Runtime.CompilerServices;
using System.Threading.Tasks;

namespace HealthCare.Data
{
    public class BookDatabase
    {

        /// <summary>
        /// Shared by every method and replaced by a new connection on each initializer call, so it
        /// is null only until the first call.
        /// </summary>
        SQLiteAsyncConnection Database;
        public BookDatabase()
        {

        }
        /// <summary>
        /// Runs on every call. When a connection is already held, the table is ensured through it;
        /// in every case a new connection is then opened and the table ensured again.
        /// CreateTableAsync leaves an existing table and its rows in place.
        /// </summary>
        async Task Init_Book()
        {
            if (Database != null)
            {
                await Database.CreateTableAsync<List_Data_Book_Table>();
            }
            Database = new SQLiteAsyncConnection(Constants.DatabasePath, Constants.Flags);
            await Database.CreateTableAsync<List_Data_Book_Table>();
        }
        public async Task Delete_Book_Info()
        {
            await Init_Book();
            // Clears every booking row while the table itself stays.
            await Database.DeleteAllAsync<List_Data_Book_Table>();
        }

        public async Task<List<List_Data_Book_Table>> GetItems_Book_Async()
        {
            await Init_Book();
            // Highest ID comes first, so when IDs increase over time the newest booking leads the
            // list.
            return await Database.Table<List_Data_Book_Table>().OrderByDescending(r => r.ID).ToListAsync();
        }

        public async Task<List_Data_Book_Table> GetItem_Book_Async(int history_id)
        {
            await Init_Book();
            // Returns null when no booking has this ID.
            return await Database.Table<List_Data_Book_Table>().FirstOrDefaultAsync(r => r.ID == history_id);
        }
        public async Task<List<List_Data_Book_Table>> SearchItem_Book_Async(string ngay_hen)
        {
            await Init_Book();
            // Exact string match against the stored 10-character prefix of BookingTime, so
            // ngay_hen must be written in the same form as the start of BookingTime.
            return await Database.Table<List_Data_Book_Table>().Where(r => r.BookingDate == ngay_hen).ToListAsync();
        }
        /// <summary>
        /// Copies a booking into a new row and inserts it. BookingTime must be non-null and at
        /// least 10 characters long, or the date slice throws before anything is inserted.
        /// </summary>
        public async Task SaveItem_Book_Async(List_Data_Book_SHC data)
        {
            await Init_Book();

            List_Data_Book_Table item = new List_Data_Book_Table();
            item.ID = data.ID;
            item.BookingTime = data.BookingTime;
            // First 10 characters as the date key; for a value of the form dd/MM/yyyy hh:mm AM,
            // that gives dd/MM/yyyy.
            item.BookingDate = data.BookingTime.Substring(0, 10);
            item.FullName = data.FullName;
            item.CreateDate = data.CreateDate;
            item.BookingStatus = data.BookingStatus;
            item.DescriptionHealth= data.DescriptionHealth;
            item.VisitName = data.VisitName;
            await Database.InsertAsync(item);
        }

        /// <summary>
        /// Like Init_Book, for the relatives table.
        /// </summary>
        async Task Init_Add_Info_Family()
        {
            if (Database != null)
            {
                await Database.CreateTableAsync<Info_Nguoi_Than_Table>();
            }
            Database = new SQLiteAsyncConnection(Constants.DatabasePath, Constants.Flags);
            await Database.CreateTableAsync<Info_Nguoi_Than_Table>();
        }
        /// <summary>
        /// Returns all relative rows, with no filter or ordering applied.
        /// </summary>
        public async Task< List<Info_Nguoi_Than_Table>> GetItems_Info_Family_Async()
        {
            await Init_Add_Info_Family();
            return await Database.Table<Info_Nguoi_Than_Table>().ToListAsync();
        }
        public async Task Delete_Item_Info_Family(int id_table)
        {
            await Init_Book();
            // The lookup runs on a thread-pool task and its Result is read synchronously, so this
            // call blocks until the query finishes. Only the first row whose id_table matches is
            // taken.
            var item = Task.Run(async () => await Database.Table<Info_Nguoi_Than_Table>().FirstOrDefaultAsync(r => r.id_table == id_table)).Result;

            // When no row matches, nothing is deleted and the call simply completes.
            if (item != null)
                await Database.DeleteAsync(item);
        }
        public async Task Delete_Item_Info_Family()
        {
            await Init_Book();
            // Removes all relative rows in one call.
            await Database.DeleteAllAsync<Info_Nguoi_Than_Table>();
        }

        /// <summary>
        /// Copies the relative's fields into a new row, putting data.Id into the row's id field,
        /// and inserts it.
        /// </summary>
        public async Task Save_Info_Family(Info_Nguoi_Than data)
        {
            await Init_Add_Info_Family();

            Info_Nguoi_Than_Table item = new Info_Nguoi_Than_Table();

            item.fullName = data.fullName;
            item.birthday = data.birthday;
            item.phone = data.phone;
            item.gender = data.gender;
            item.note = data.note;
            item.id = data.Id;
            await Database.InsertAsync(item);

        }

        //Thêm người thân

        async Task Booking_Info_Relative()
        {
            // Same open-and-ensure steps as Init_Book, for the booking relatives table.
            if (Database != null)
            {
                await Database.CreateTableAsync<Booking_Info_Relative_Table>();
            }
            Database = new SQLiteAsyncConnection(Constants.DatabasePath, Constants.Flags);
            await Database.CreateTableAsync<Booking_Info_Relative_Table>();
        }
        public async Task Delete_Booking_Info_Relative()
        {
            await Booking_Info_Relative();
            await Database.DeleteAllAsync<Booking_Info_Relative_Table>();
        }
        /// <summary>
        /// Copies every booking-relative field one to one into a new row, including the create,
        /// edit and remove user and date fields, and inserts it.
        /// </summary>
        public async Task SaveItem_Book_Info_Relative_Async(Info_Nguoi_Than_Put data)
        {
            await Booking_Info_Relative();

            Booking_Info_Relative_Table item = new Booking_Info_Relative_Table();
            item.ID = data.ID;
            item.Booking_InfoID = data.Booking_InfoID;
            item.FullName = data.FullName;
            item.Gender = data.Gender;
            item.Birthday = data.Birthday;
            item.Note = data.Note;
            item.Status = data.Status;
            item.CreateUser = data.CreateUser;
            item.CreateDate = data.CreateDate;
            item.EditedUser = data.EditedUser;
            item.EditedDate = data.EditedDate;
            item.RemovedUser = data.RemovedUser;
            item.RemovedDate = data.RemovedDate;

            await Database.InsertAsync(item);
        }
        public async Task<List<Booking_Info_Relative_Table>> Get_Info_Relative_Tables()
        {
            await Booking_Info_Relative();
            // Returns every stored booking relative, with no filter or ordering.
            return await Database.Table<Booking_Info_Relative_Table>().ToListAsync();
        }
    }
}
