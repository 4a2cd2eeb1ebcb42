/*
 * Holds a medical specialist entry as plain data: an id, a name, an icon and a description.
 */
using SQLite;

namespace HealthCare.Data
{
    public class MedicalSpecialist
    {
        public MedicalSpecialist()
        {

        }
    }

    public class MedicalSpecialist_Data
    {
        public int ID { get; set; }
        public string Name { get; set; }
        public string Icon { get; set; }
        public string Description { get; set; }
    }
}
