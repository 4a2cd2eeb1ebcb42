namespace HealthCare
{
    /// <summary>
    /// Result words the server puts in Mess; a name's ToString() is the text compared.
    /// </summary>
    public static class Mess
    {
        public enum status
        {
            Success
        }
    }
}
