// Stand-in for CommunityToolkit.Maui.Converters.ByteArrayToImageSourceConverter (the package is not to be had here):
// bytes to an ImageSource read from a stream over them.
using System.Globalization;

namespace CommunityToolkit.Maui.Converters;

public class ByteArrayToImageSourceConverter : IValueConverter
{
    public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
    {
        if (value is not byte[] bytes)
            return null;
        return ImageSource.FromStream(() => new MemoryStream(bytes));
    }

    public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
    {
        throw new NotSupportedException();
    }
}
