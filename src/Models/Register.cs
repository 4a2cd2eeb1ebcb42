/*
 * Declares a Register class whose only member is an empty constructor.
 */
namespace HealthCare.Models
{
    public class Register
    {
        public Register()
        {
        }
    }
}
