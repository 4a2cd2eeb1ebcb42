/*
 * Image file names used as icon sources for the app's menu entries.
 */
namespace HealthCare.Models
{
    public static class Icons
    {
        public const string Dashboard = "dashboard.png";
        public const string ContactUs = "contact_us.png";
        public const string AboutUs = "about_us.png";
        public const string People = "team.png";
    }
}
