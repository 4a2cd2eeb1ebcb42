/*
 * Caches doctor information in a local SQLite table at Constants.DatabasePath. Each method first
 * awaits Init_Doctor_Info, which opens a fresh connection into the shared Database field and
 * creates the table if missing. The method then inserts a row, reads all rows or deletes all rows.
 */
using HealthCare.Models;
using Microsoft.Maui.Controls;
using Microsoft.Maui.Graphics;
using SQLite;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
namespace HealthCare.Data
{
    public class DoctorDatabase
    {

        SQLiteAsyncConnection Database;
        public DoctorDatabase()
        {

        }
        async Task Init_Doctor_Info()
        {
            if (Database != null)
            {
                await Database.CreateTableAsync<Data_Info_Doctor_Table>();
            }
            Database = new SQLiteAsyncConnection(Constants.DatabasePath, Constants.Flags);
            await Database.CreateTableAsync<Data_Info_Doctor_Table>();
        }
        public async Task Delete_List_Doctor_Data()
        {
            await Init_Doctor_Info();
            await Database.DeleteAllAsync<Data_Info_Doctor_Table>();
        }
        public async Task SaveItem_Doctor_Async(Data_Info_Doctor_Table data)
        {
            await Init_Doctor_Info();
            // The caller's object is inserted as given, with no field-by-field copy.
            await Database.InsertAsync(data);
        }

        public async Task<List<Data_Info_Doctor_Table>> GetData_Info_Doctor_Tables()
        {
            await Init_Doctor_Info();
            return await Database.Table<Data_Info_Doctor_Table>().ToListAsync();
        }
    }
}
