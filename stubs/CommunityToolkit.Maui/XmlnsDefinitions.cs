// Stand-in for CommunityToolkit.Maui's XAML namespace (the package is not to be had here): maps the
// xmlns:toolkit the pages declare onto this stand-in's namespaces.
[assembly: XmlnsDefinition("http://schemas.microsoft.com/dotnet/2022/maui/toolkit", "CommunityToolkit.Maui.Views")]
[assembly: XmlnsDefinition("http://schemas.microsoft.com/dotnet/2022/maui/toolkit", "CommunityToolkit.Maui.Converters")]
