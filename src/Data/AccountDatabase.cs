/*
 * Declares an empty class that holds no state and defines no operations.
 */
namespace HealthCare.Data
{
    public class AccountDatabase
    {

    }
}
