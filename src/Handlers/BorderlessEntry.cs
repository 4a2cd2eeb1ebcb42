/*
 * An Entry control subclass that adds only an empty constructor.
 */
namespace HealthCare.Handlers
{
    public class BorderlessEntry : Microsoft.Maui.Controls.Entry
    {
        public BorderlessEntry()
        {
        }
    }
}
