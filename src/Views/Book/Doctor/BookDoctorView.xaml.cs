using System.Globalization;
using HealthCare.ViewModels.Book.Doctor;

namespace HealthCare.Views.Book.Doctor;

public partial class BookDoctorView : ContentPage
{
    public BookDoctorView(ListDoctorViewModel.List_Bac_Si data)
    {
        InitializeComponent();
        BindingContext = new BookDoctorViewModel(data);
    }
}

/// <summary>
/// The view model keeps the chosen time as a DateTime (Thoi_Gian), a TimePicker edits a TimeSpan:
/// this hands the time of day over both ways.
/// </summary>
public class TimeOfDayConverter : IValueConverter
{
    public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
    {
        return value is DateTime d ? d.TimeOfDay : null;
    }

    public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
    {
        return value is TimeSpan t ? DateTime.Today + t : DateTime.Now;
    }
}
