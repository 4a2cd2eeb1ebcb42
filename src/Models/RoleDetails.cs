/*
 * Role values start at 1, so 0 matches no named role.
 */
namespace HealthCare.Models
{
    public enum RoleDetails
    {
        Student = 1,
        Teacher = 2,
        Admin = 3
    }
}
