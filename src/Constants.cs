namespace HealthCare
{
    /// <summary>
    /// The local SQLite file that every store (Data/*Database.cs) shares, and how it is opened.
    /// </summary>
    public static class Constants
    {
        public const string DatabaseFilename = "HealthCare.db3";

        public const SQLite.SQLiteOpenFlags Flags =
            SQLite.SQLiteOpenFlags.ReadWrite |
            SQLite.SQLiteOpenFlags.Create |
            SQLite.SQLiteOpenFlags.SharedCache;

        public static string DatabasePath => Path.Combine(FileSystem.AppDataDirectory, DatabaseFilename);
    }
}
