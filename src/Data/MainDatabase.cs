/*
 * Reads every stored History_Visit_Data row through its own connection and returns the rows newest
 * first, using LoginDatabase.Newest_First for the order.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using HealthCare.Models;
using HealthCare.Data;
using SQLite;
using HealthCare;

namespace HealthCare.Data
{
    public class MainDatabase
    {
        SQLiteAsyncConnection Database;

        public void Init_BMI_Info()
        {
            // Only opens a connection; it creates no tables.
            Database = new SQLiteAsyncConnection(Constants.DatabasePath, Constants.Flags);
        }

        public async Task<List<History_Visit_Data>> GetItems_BMI_Info_Async()
        {
            Init_BMI_Info();
            var d = await Database.Table<History_Visit_Data>().ToListAsync();
            return d == null ? null : LoginDatabase.Newest_First(d);
        }
    }
}
