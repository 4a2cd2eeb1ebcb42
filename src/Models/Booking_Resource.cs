/*
 * Declares three model classes with no members, so they carry no data.
 */
namespace HealthCare.Models
{
    public class Booking_Resource
    {
    }

    public class Booking_Status
    {
    }

    public class History_Booking
    {
    }
}
