namespace HealthCare.Models
{
    /// <summary>
    /// A news item; Icon is a data URI and ActiveDate a date string.
    /// </summary>
    public class EventNewInfo
    {
        public int ID { get; set; }
        public int EventGroupID { get; set; }
        public string Title { get; set; }
        public string Content { get; set; }
        public string Icon { get; set; }
        public string ActiveDate { get; set; }
    }

    /// <summary>
    /// A news group.
    /// </summary>
    public class EventGroup
    {
        public int ID { get; set; }
        public string Name { get; set; }
    }
}
