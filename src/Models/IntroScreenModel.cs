/*
 * Holds the title, image reference and description text for one intro screen.
 */
namespace HealthCare.Models
{
    public class IntroScreenModel
    {
        public string IntroTitle { get; set; }
        public string IntroImage { get; set; }
        public string IntroDescription { get; set; }
    }
}
