/*
 * Builds in code the item template that shows one medical card as a rounded, bordered box holding
 * a two-column grid of eleven caption and value rows, each value label bound to a property of the
 * item. Tapping the box runs the page's DetailCommand with the tapped item as its parameter.
 * CreateMedicalCardTemplate lays out the grid and calls AddCardRow once per row.
 */
using HealthCare.Services;
using HealthCare.Services.Account;
using Microsoft.Maui.Controls.PlatformConfiguration;
using Microsoft.Maui.Controls.Shapes;
using Microsoft.Maui.Platform;
namespace HealthCare.Views.Account;

public partial class MedicalCardView : ContentPage
{
    /// <summary>
    /// One shared colour for every value label, so all cards match.
    /// </summary>
    private static readonly Color ValueTextColor = Color.FromArgb("#607090");

    private DataTemplate CreateMedicalCardTemplate()
    {
        // The factory runs once per shown item, so each item gets its own controls, and their
        // bindings resolve against that item.
        return new DataTemplate(() =>
        {
            var border = new Border
            {
                Margin = new Thickness(5),
                Padding = new Thickness(10),
                StrokeShape = new RoundRectangle { CornerRadius = new CornerRadius(10) },
                StrokeThickness = 1
            };

            var tapGesture = new TapGestureRecognizer();
            // Source is the page, because inside the template the BindingContext is the card item,
            // not the page's context that holds DetailCommand.
            tapGesture.SetBinding(TapGestureRecognizer.CommandProperty, new Binding("BindingContext.DetailCommand", source: this));
            // The path "." passes the whole tapped item as the command parameter.
            tapGesture.SetBinding(TapGestureRecognizer.CommandParameterProperty, new Binding("."));
            border.GestureRecognizers.Add(tapGesture);

            var grid = new Grid();
            grid.ColumnDefinitions.Add(new ColumnDefinition(GridLength.Auto));
            grid.ColumnDefinitions.Add(new ColumnDefinition(GridLength.Auto));
            // The eleven rows match indices 0 to 10 below, so a new field needs a new row
            // definition here too.
            for (int row = 0; row < 11; row++)
            {
                grid.RowDefinitions.Add(new RowDefinition(GridLength.Auto));
            }

            AddCardRow(grid, 0, "Mã thẻ", "MaThe");
            AddCardRow(grid, 1, "Chủ thẻ", "ChuThe");
            AddCardRow(grid, 2, "Mã bệnh nhân", "MaBenhNhan");
            AddCardRow(grid, 3, "Giá trị sử dụng", "GiaTriSuDung");
            AddCardRow(grid, 4, "Đã sử dụng", "DaSuDung");
            AddCardRow(grid, 5, "Còn lại", "Conlai");
            AddCardRow(grid, 6, "Số lần miễn phí", "SoLanMienPhi");
            AddCardRow(grid, 7, "Đã miễn phí", "DaMienPhi");
            AddCardRow(grid, 8, "Ngày áp dụng", "NgayApDung");
            AddCardRow(grid, 9, "Ngày hết hạn", "NgayHetHan");
            AddCardRow(grid, 10, "Tình trạng", "Tinhtrang");

            var stack = new StackLayout();
            stack.Children.Add(grid);
            border.Content = stack;

            return border;
        });
    }

    /// <summary>
    /// Puts the fixed caption in column 0 and the bound value in column 1 of the given row.
    /// </summary>
    private static void AddCardRow(Grid grid, int row, string caption, string bindingPath)
    {
        var captionLabel = new Label
        {
            Margin = new Thickness(0, 0, 20, 0),
            Text = caption,
            TextColor = Colors.Black
        };
        Grid.SetRow(captionLabel, row);
        Grid.SetColumn(captionLabel, 0);
        grid.Children.Add(captionLabel);

        var valueLabel = new Label
        {
            FontAttributes = FontAttributes.Bold,
            TextColor = ValueTextColor
        };
        // The path is relative to the item, so a misspelt property leaves the value empty.
        valueLabel.SetBinding(Label.TextProperty, new Binding(bindingPath));
        Grid.SetRow(valueLabel, row);
        Grid.SetColumn(valueLabel, 1);
        grid.Children.Add(valueLabel);
    }
}
