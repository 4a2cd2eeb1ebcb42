namespace HealthCare.Models
{
    /// <summary>
    /// Empty class with no members.
    /// </summary>
    public class UserGoogle
    {
    }
}
