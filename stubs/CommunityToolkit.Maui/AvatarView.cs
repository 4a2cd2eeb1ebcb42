// Stand-in for CommunityToolkit.Maui.Views.AvatarView (the package is not to be had here):
// an image clipped to a rounded border.
using Microsoft.Maui.Controls.Shapes;

namespace CommunityToolkit.Maui.Views;

/// <summary>
/// Unlike the toolkit's AvatarView, which derives from Border and can show text, this stub is a
/// ContentView wrapping only an image.
/// </summary>
public class AvatarView : ContentView
{
    public static readonly BindableProperty ImageSourceProperty = BindableProperty.Create(nameof(ImageSource),
        typeof(ImageSource), typeof(AvatarView), null, propertyChanged: (b, o, n) => ((AvatarView)b).image.Source = (ImageSource)n);

    public static readonly BindableProperty CornerRadiusProperty = BindableProperty.Create(nameof(CornerRadius),
        typeof(CornerRadius), typeof(AvatarView), new CornerRadius(24), propertyChanged: (b, o, n) => ((AvatarView)b).shape.CornerRadius = (CornerRadius)n);

    readonly Image image = new() { Aspect = Aspect.AspectFill };
    readonly RoundRectangle shape = new() { CornerRadius = new CornerRadius(24) };

    public AvatarView()
    {
        Content = new Border { StrokeShape = shape, StrokeThickness = 0, Padding = 0, Content = image };
    }

    public ImageSource ImageSource
    {
        get => (ImageSource)GetValue(ImageSourceProperty);
        set => SetValue(ImageSourceProperty, value);
    }

    public CornerRadius CornerRadius
    {
        get => (CornerRadius)GetValue(CornerRadiusProperty);
        set => SetValue(CornerRadiusProperty, value);
    }
}
