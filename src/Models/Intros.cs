namespace HealthCare.Models
{
    /// <summary>
    /// One intro slide: animation file, title and image.
    /// </summary>
    public class Intros
    {
        public string lottiefile { get; set; }
        public string title { get; set; }
        public string images { get; set; }
    }
}
