/*
 * Static checks on one argument apiece; a passing call returns with no effect, and the string and
 * array checks share one message format.
 */
namespace HealthCare
{
    /// <summary>
    /// Argument guards: each throws an ArgumentException naming the argument when it fails.
    /// </summary>
    public static class Check
    {
        public static class Argument
        {
            public static void IsNotEmpty(string argument, string argumentName)
            {
                // string.IsNullOrEmpty lets a whitespace-only string such as " " pass.
                if (string.IsNullOrEmpty(argument))
                    throw new ArgumentException($"\"{argumentName}\" cannot be null or empty.", argumentName);
            }

            public static void IsNotEmpty(byte[] argument, string argumentName)
            {
                // Null and a zero-length array are rejected alike.
                if (argument == null || argument.Length == 0)
                    throw new ArgumentException($"\"{argumentName}\" cannot be null or empty.", argumentName);
            }

            public static void IsNotOutOfRange(int argument, int min, int max, string argumentName)
            {
                // Both bounds are inclusive: with min 1 and max 12, both 1 and 12 pass, while 0
                // and 13 throw.
                if (argument < min || argument > max)
                    throw new ArgumentOutOfRangeException(argumentName, argument, $"\"{argumentName}\" must be between {min} and {max}.");
            }
        }
    }
}
