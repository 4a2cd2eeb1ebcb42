/*
 * Builds the app's home page entirely in code: a greeting header, a loading spinner and a content
 * area with a BMI summary, a shortcut grid, horizontal news and specialty strips, a doctor list
 * and two floating buttons. Every value comes from bindings against the page's BindingContext,
 * which is not set here; the spinner follows Load and the content area follows Done_Load. Each
 * list builds its items through a factory method, and each factory wraps its item in
 * TappableBorder. TappableBorder reaches back to the page's view model so that tapping an item
 * runs a command with that item.
 */
using CommunityToolkit.Maui.Converters;
using CommunityToolkit.Maui.Views;
using HealthCare.Services;
using Microsoft.Maui.Controls.Shapes;
using Microsoft.Maui.Platform;
using System;

namespace HealthCare.Views.Main;

public partial class MainView2 : ContentPage
{
    public MainView2()
	{
		// Must run first: it fills Resources with the byte-array converter that the item factories
		// look up by key when items are later rendered.
		InitializeComponent();
    }

    /// <summary>
    /// Builds the whole tree. mainStack spans all three rows and both columns of layoutGrid, and
    /// the two buttons sit in the Auto column at rows 1 and 2, so they are drawn over the lower
    /// right of the content.
    /// </summary>
    private void InitializeComponent()
    {
        var byteArrayConverter = new ByteArrayToImageSourceConverter();
        Resources = new ResourceDictionary();
        Resources.Add("ByteArrayToImageSourceConverter", byteArrayConverter);

        Title = "MainView2";
        Padding = new Thickness(0, -1, 0, 0);
        BackgroundColor = Colors.White;
        Shell.SetNavBarIsVisible(this, false);

        var textColor = Color.FromArgb("#151515");
        var mutedColor = Color.FromArgb("#607090");
        var primary2 = (Color)Application.Current.Resources["Primary2"];
        var red2 = (Color)Application.Current.Resources["Red2"];
        var mediumSize = Device.GetNamedSize(NamedSize.Medium, typeof(Label));

        // Header: avatar and greeting
        var avatar = new AvatarView
        {
            CornerRadius = new CornerRadius(100),
            HeightRequest = 50,
            WidthRequest = 50,
            HorizontalOptions = LayoutOptions.Start,
            VerticalOptions = LayoutOptions.Center
        };
        avatar.SetBinding(AvatarView.ImageSourceProperty, new Binding("myImage", converter: byteArrayConverter));

        var greetingLabel = new Label
        {
            HorizontalOptions = LayoutOptions.Start,
            Text = "Xin chào,",
            TextColor = textColor,
            VerticalOptions = LayoutOptions.Center
        };

        var nameLabel = new Label
        {
            FontAttributes = FontAttributes.Bold,
            HorizontalOptions = LayoutOptions.Start,
            TextColor = primary2,
            VerticalOptions = LayoutOptions.Center
        };
        nameLabel.SetBinding(Label.TextProperty, new Binding("Name"));

        var greetingStack = new StackLayout
        {
            Margin = new Thickness(10, 0, 0, 0),
            HorizontalOptions = LayoutOptions.FillAndExpand,
            VerticalOptions = LayoutOptions.CenterAndExpand
        };
        greetingStack.Children.Add(greetingLabel);
        greetingStack.Children.Add(nameLabel);

        var avatarStack = new StackLayout
        {
            HorizontalOptions = LayoutOptions.FillAndExpand,
            Orientation = StackOrientation.Horizontal
        };
        avatarStack.Children.Add(avatar);
        avatarStack.Children.Add(greetingStack);

        var headerStack = new StackLayout
        {
            Margin = new Thickness(5, 0, 0, 0),
            HorizontalOptions = LayoutOptions.FillAndExpand,
            Orientation = StackOrientation.Horizontal
        };
        headerStack.Children.Add(avatarStack);

        var sloganLabel = new Label
        {
            Margin = new Thickness(5, 0, 0, 0),
            FontAttributes = FontAttributes.Bold,
            Text = "Feel Much Better",
            TextColor = textColor,
            VerticalOptions = LayoutOptions.Start
        };

        var loadingIndicator = new ActivityIndicator
        {
            HeightRequest = 50,
            WidthRequest = 50,
            HorizontalOptions = LayoutOptions.Center,
            VerticalOptions = LayoutOptions.Center
        };
        loadingIndicator.SetBinding(ActivityIndicator.IsRunningProperty, new Binding("Load"));
        loadingIndicator.SetBinding(VisualElement.IsVisibleProperty, new Binding("Load"));

        // Content shown once loading is done
        var contentStack = new StackLayout
        {
            HorizontalOptions = LayoutOptions.FillAndExpand,
            VerticalOptions = LayoutOptions.FillAndExpand
        };
        contentStack.SetBinding(VisualElement.IsVisibleProperty, new Binding("Done_Load"));

        // BMI card
        var bmiTitleLabel = new Label
        {
            FontAttributes = FontAttributes.Bold,
            HorizontalOptions = LayoutOptions.StartAndExpand,
            Text = "Chỉ số BMI lần khám gần nhất",
            TextColor = textColor
        };

        var bmiAllLabel = new Label
        {
            FontAttributes = FontAttributes.Bold,
            HorizontalOptions = LayoutOptions.End,
            Text = "Tất cả",
            TextColor = mutedColor
        };
        var bmiAllTap = new TapGestureRecognizer();
        bmiAllTap.SetBinding(TapGestureRecognizer.CommandProperty, new Binding("BMICommand"));
        bmiAllLabel.GestureRecognizers.Add(bmiAllTap);

        var bmiTitleStack = new StackLayout
        {
            Margin = new Thickness(0, 0, 0, 5),
            Orientation = StackOrientation.Horizontal
        };
        bmiTitleStack.Children.Add(bmiTitleLabel);
        bmiTitleStack.Children.Add(bmiAllLabel);

        var bmiGrid = new Grid
        {
            ColumnDefinitions =
            {
                new ColumnDefinition(GridLength.Star),
                new ColumnDefinition(GridLength.Star),
                new ColumnDefinition(GridLength.Star),
                new ColumnDefinition(GridLength.Star)
            },
            RowDefinitions =
            {
                new RowDefinition(GridLength.Auto),
                new RowDefinition(GridLength.Auto),
                new RowDefinition(GridLength.Auto)
            },
            RowSpacing = 10
        };

        Label BmiCaption(string text) => new Label
        {
            FontAttributes = FontAttributes.Bold,
            FontSize = 12,
            Text = text,
            TextColor = mutedColor
        };

        Label BmiValue(string path)
        {
            var label = new Label { FontSize = 12, TextColor = mutedColor };
            label.SetBinding(Label.TextProperty, new Binding(path));
            return label;
        }

        bmiGrid.Add(BmiCaption("Ngày khám "), 0, 0);
        bmiGrid.Add(BmiValue("NgayKham"), 1, 0);
        bmiGrid.Add(BmiCaption("Cân Nặng "), 0, 1);
        bmiGrid.Add(BmiValue("CanNang"), 1, 1);
        bmiGrid.Add(BmiCaption("Chiều Cao "), 2, 1);
        bmiGrid.Add(BmiValue("ChieuCao"), 3, 1);
        bmiGrid.Add(BmiCaption("BMI "), 0, 2);
        bmiGrid.Add(BmiValue("BMI"), 1, 2);
        bmiGrid.Add(BmiCaption("Kết quả "), 2, 2);
        bmiGrid.Add(BmiValue("KetQua"), 3, 2);

        var bmiStack = new StackLayout
        {
            HorizontalOptions = LayoutOptions.FillAndExpand,
            VerticalOptions = LayoutOptions.FillAndExpand
        };
        bmiStack.Children.Add(bmiTitleStack);
        bmiStack.Children.Add(bmiGrid);

        var bmiBorder = new Border
        {
            Margin = new Thickness(5),
            Padding = new Thickness(10),
            StrokeShape = new RoundRectangle { CornerRadius = new CornerRadius(10) },
            StrokeThickness = 1,
            Content = bmiStack
        };
        contentStack.Children.Add(bmiBorder);

        // Select list
        var selectList = new CollectionView
        {
            Margin = new Thickness(5, 10),
            BackgroundColor = Colors.Transparent,
            HorizontalScrollBarVisibility = ScrollBarVisibility.Always,
            ItemSizingStrategy = ItemSizingStrategy.MeasureAllItems,
            SelectionMode = SelectionMode.Single,
            VerticalOptions = LayoutOptions.FillAndExpand,
            ItemsLayout = new GridItemsLayout(ItemsLayoutOrientation.Vertical)
            {
                HorizontalItemSpacing = 10,
                Span = 2,
                VerticalItemSpacing = 10
            },
            ItemTemplate = new DataTemplate(CreateSelectItemTemplate)
        };
        selectList.SetBinding(ItemsView.ItemsSourceProperty, new Binding("SelectList"));

        var selectStack = new StackLayout
        {
            Margin = new Thickness(0),
            Padding = new Thickness(0),
            HeightRequest = 150
        };
        selectStack.Children.Add(selectList);
        contentStack.Children.Add(selectStack);

        // News
        var newsTitleLabel = new Label
        {
            FontAttributes = FontAttributes.Bold,
            FontSize = mediumSize,
            Text = "Tin tức",
            VerticalOptions = LayoutOptions.Start
        };

        var newsMoreLabel = new Label
        {
            HorizontalOptions = LayoutOptions.EndAndExpand,
            Text = "Xem thêm",
            TextColor = mutedColor,
            VerticalOptions = LayoutOptions.Center
        };
        var newsMoreTap = new TapGestureRecognizer();
        newsMoreTap.SetBinding(TapGestureRecognizer.CommandProperty, new Binding("BindingContext.ListBanner_Command", source: this));
        newsMoreLabel.GestureRecognizers.Add(newsMoreTap);

        var newsTitleStack = new StackLayout
        {
            Margin = new Thickness(0),
            Orientation = StackOrientation.Horizontal
        };
        newsTitleStack.Children.Add(newsTitleLabel);
        newsTitleStack.Children.Add(newsMoreLabel);

        var newsList = new CollectionView
        {
            Margin = new Thickness(5, 10, 5, 10),
            BackgroundColor = Colors.Transparent,
            HeightRequest = 330,
            HorizontalOptions = LayoutOptions.StartAndExpand,
            HorizontalScrollBarVisibility = ScrollBarVisibility.Always,
            ItemSizingStrategy = ItemSizingStrategy.MeasureAllItems,
            SelectionMode = SelectionMode.Single,
            VerticalOptions = LayoutOptions.StartAndExpand,
            ItemsLayout = new LinearItemsLayout(ItemsLayoutOrientation.Horizontal) { ItemSpacing = 10 },
            ItemTemplate = new DataTemplate(CreateBannerItemTemplate)
        };
        newsList.SetBinding(ItemsView.ItemsSourceProperty, new Binding("List_Banner"));

        var newsStack = new StackLayout
        {
            Margin = new Thickness(5, 15),
            Padding = new Thickness(0),
            HeightRequest = 350,
            VerticalOptions = LayoutOptions.StartAndExpand
        };
        newsStack.Children.Add(newsTitleStack);
        newsStack.Children.Add(newsList);
        contentStack.Children.Add(newsStack);

        // Specialties
        var specialtyTitleLabel = new Label
        {
            Margin = new Thickness(10, 5),
            FontAttributes = FontAttributes.Bold,
            FontSize = mediumSize,
            Text = "Chuyên khoa",
            VerticalOptions = LayoutOptions.Start
        };
        contentStack.Children.Add(specialtyTitleLabel);

        var specialtyList = new CollectionView
        {
            Margin = new Thickness(5, 0, 5, 10),
            BackgroundColor = Colors.Transparent,
            HeightRequest = 100,
            HorizontalScrollBarVisibility = ScrollBarVisibility.Always,
            ItemSizingStrategy = ItemSizingStrategy.MeasureAllItems,
            SelectionMode = SelectionMode.Single,
            VerticalOptions = LayoutOptions.Start,
            ItemsLayout = new LinearItemsLayout(ItemsLayoutOrientation.Horizontal) { ItemSpacing = 10 },
            ItemTemplate = new DataTemplate(CreateChuyenKhoaItemTemplate)
        };
        specialtyList.SetBinding(ItemsView.ItemsSourceProperty, new Binding("List_CK"));

        var specialtyStack = new StackLayout
        {
            HeightRequest = 120,
            VerticalOptions = LayoutOptions.Start
        };
        specialtyStack.Children.Add(specialtyList);
        contentStack.Children.Add(specialtyStack);

        // Doctors
        var doctorTitleLabel = new Label
        {
            FontAttributes = FontAttributes.Bold,
            FontSize = mediumSize,
            Text = "Danh sách bác sĩ",
            VerticalOptions = LayoutOptions.Start
        };

        var doctorMoreLabel = new Label
        {
            HorizontalOptions = LayoutOptions.EndAndExpand,
            Text = "Xem thêm",
            TextColor = mutedColor,
            VerticalOptions = LayoutOptions.Center
        };
        var doctorMoreTap = new TapGestureRecognizer();
        doctorMoreTap.SetBinding(TapGestureRecognizer.CommandProperty, new Binding("BindingContext.ListBacSi_Command", source: this));
        doctorMoreLabel.GestureRecognizers.Add(doctorMoreTap);

        var doctorTitleStack = new StackLayout
        {
            Margin = new Thickness(10),
            Orientation = StackOrientation.Horizontal
        };
        doctorTitleStack.Children.Add(doctorTitleLabel);
        doctorTitleStack.Children.Add(doctorMoreLabel);
        contentStack.Children.Add(doctorTitleStack);

        var doctorList = new CollectionView
        {
            Margin = new Thickness(5, 10),
            BackgroundColor = Colors.Transparent,
            HorizontalScrollBarVisibility = ScrollBarVisibility.Always,
            ItemSizingStrategy = ItemSizingStrategy.MeasureAllItems,
            SelectionMode = SelectionMode.Single,
            VerticalOptions = LayoutOptions.FillAndExpand,
            ItemsLayout = new LinearItemsLayout(ItemsLayoutOrientation.Vertical) { ItemSpacing = 10 },
            ItemTemplate = new DataTemplate(CreateBacSiItemTemplate)
        };
        doctorList.SetBinding(ItemsView.ItemsSourceProperty, new Binding("List_BS"));

        var doctorStack = new StackLayout
        {
            MinimumHeightRequest = 500
        };
        doctorStack.Children.Add(doctorList);
        contentStack.Children.Add(doctorStack);

        var mainStack = new StackLayout
        {
            HorizontalOptions = LayoutOptions.FillAndExpand,
            VerticalOptions = LayoutOptions.FillAndExpand
        };
        mainStack.Children.Add(headerStack);
        mainStack.Children.Add(sloganLabel);
        mainStack.Children.Add(loadingIndicator);
        mainStack.Children.Add(contentStack);

        var layoutGrid = new Grid
        {
            ColumnDefinitions =
            {
                new ColumnDefinition(GridLength.Star),
                new ColumnDefinition(GridLength.Auto)
            },
            RowDefinitions =
            {
                new RowDefinition(GridLength.Star),
                new RowDefinition(GridLength.Auto),
                new RowDefinition(GridLength.Auto)
            },
            VerticalOptions = LayoutOptions.FillAndExpand
        };
        layoutGrid.Add(mainStack, 0, 0);
        Grid.SetRowSpan(mainStack, 3);
        Grid.SetColumnSpan(mainStack, 2);

        // Floating buttons
        var contactButton = new Button
        {
            Margin = new Thickness(0, 0, 10, 10),
            BackgroundColor = red2,
            CornerRadius = 25,
            Text = "Liên hệ"
        };
        contactButton.SetBinding(Button.CommandProperty, new Binding("Popup_Lien_He"));
        layoutGrid.Add(contactButton, 1, 1);

        var bookingButton = new Button
        {
            Margin = new Thickness(0, 0, 10, 10),
            BackgroundColor = primary2,
            CornerRadius = 25,
            Text = "Đặt lịch"
        };
        bookingButton.SetBinding(Button.CommandProperty, new Binding("Popup_Booking"));
        layoutGrid.Add(bookingButton, 1, 2);

        var rootStack = new StackLayout
        {
            Margin = new Thickness(10),
            HorizontalOptions = LayoutOptions.FillAndExpand,
            VerticalOptions = LayoutOptions.FillAndExpand
        };
        rootStack.Children.Add(layoutGrid);

        Content = new ScrollView { Content = rootStack };
    }

    /// <summary>
    /// Shortcut tile: icon and caption; a tap hands the tile to SelectedCommand.
    /// </summary>
    private View CreateSelectItemTemplate()
    {
        var image = new Image
        {
            Aspect = Aspect.AspectFit,
            HeightRequest = 50,
            HorizontalOptions = LayoutOptions.CenterAndExpand,
            VerticalOptions = LayoutOptions.CenterAndExpand
        };
        // This source is bound without the converter used by the other item factories, so Hinh_Anh
        // on shortcut items must already be usable as an image source.
        image.SetBinding(Image.SourceProperty, new Binding("Hinh_Anh"));

        var label = new Label
        {
            FontAttributes = FontAttributes.Bold,
            FontSize = 12,
            HorizontalOptions = LayoutOptions.Center,
            TextColor = Color.FromArgb("#151515"),
            VerticalOptions = LayoutOptions.Center
        };
        label.SetBinding(Label.TextProperty, new Binding("Ten_Chuc_Nang"));

        var stack = new StackLayout();
        stack.Children.Add(image);
        stack.Children.Add(label);

        // Tapping a tile runs SelectedCommand on the page's view model, with the tile's data item
        // as the parameter.
        return TappableBorder(stack, "SelectedCommand");
    }

    /// <summary>
    /// News card: picture and title; a tap hands the banner to DetailBannerCommand.
    /// </summary>
    private View CreateBannerItemTemplate()
    {
        var image = new Image
        {
            Aspect = Aspect.AspectFill,
            HeightRequest = 200,
            WidthRequest = 250
        };
        // The key must match the one registered in InitializeComponent, or the indexer throws when
        // an item is created.
        image.SetBinding(Image.SourceProperty, new Binding("Hinh_Anh", converter: (IValueConverter)Resources["ByteArrayToImageSourceConverter"]));

        var titleLabel = new Label
        {
            FontAttributes = FontAttributes.Bold,
            LineBreakMode = LineBreakMode.WordWrap,
            TextColor = Color.FromArgb("#151515"),
            WidthRequest = 250
        };
        titleLabel.SetBinding(Label.TextProperty, new Binding("Title"));

        var dateLabel = new Label { FontSize = 12, TextColor = Color.FromArgb("#607090") };
        dateLabel.SetBinding(Label.TextProperty, new Binding("Ngay_Tao"));

        var stack = new StackLayout();
        stack.Children.Add(image);
        stack.Children.Add(titleLabel);
        stack.Children.Add(dateLabel);

        // The items in List_Banner feed both this card and DetailBannerCommand.
        return TappableBorder(stack, "DetailBannerCommand");
    }

    /// <summary>
    /// Specialty chip: icon and name; a tap hands the specialty to DetailCommand.
    /// </summary>
    private View CreateChuyenKhoaItemTemplate()
    {
        var image = new Image
        {
            Aspect = Aspect.AspectFit,
            HeightRequest = 40,
            HorizontalOptions = LayoutOptions.Center
        };
        image.SetBinding(Image.SourceProperty, new Binding("Hinh_Anh", converter: (IValueConverter)Resources["ByteArrayToImageSourceConverter"]));

        var label = new Label
        {
            FontSize = 12,
            HorizontalOptions = LayoutOptions.Center,
            TextColor = Color.FromArgb("#151515")
        };
        label.SetBinding(Label.TextProperty, new Binding("Ten_Chuyen_Khoa"));

        // A fixed width keeps each chip the same size in the horizontal strip, whatever the length
        // of the specialty name.
        var stack = new StackLayout { WidthRequest = 90 };
        stack.Children.Add(image);
        stack.Children.Add(label);

        return TappableBorder(stack, "DetailCommand");
    }

    /// <summary>
    /// Doctor row: photo, name, specialty and rank; a tap hands the doctor to DetailDoctorCommand.
    /// </summary>
    private View CreateBacSiItemTemplate()
    {
        var mutedColor = Color.FromArgb("#607090");
        var image = new Image
        {
            Aspect = Aspect.AspectFill,
            HeightRequest = 70,
            WidthRequest = 70,
            VerticalOptions = LayoutOptions.Center
        };
        // Doctor photos are read from IMG, not Hinh_Anh, and go through the same byte-array
        // converter.
        image.SetBinding(Image.SourceProperty, new Binding("IMG", converter: (IValueConverter)Resources["ByteArrayToImageSourceConverter"]));

        var nameLabel = new Label { FontAttributes = FontAttributes.Bold, TextColor = Color.FromArgb("#151515") };
        nameLabel.SetBinding(Label.TextProperty, new Binding("Ten_Bac_Si"));
        var specialtyLabel = new Label { FontSize = 12, TextColor = mutedColor };
        specialtyLabel.SetBinding(Label.TextProperty, new Binding("Ten_Chuyen_Khoa"));
        var rankLabel = new Label { FontSize = 12, TextColor = mutedColor };
        rankLabel.SetBinding(Label.TextProperty, new Binding("Vi_Tri"));

        var textStack = new StackLayout
        {
            Margin = new Thickness(10, 0, 0, 0),
            HorizontalOptions = LayoutOptions.FillAndExpand,
            VerticalOptions = LayoutOptions.Center
        };
        textStack.Children.Add(nameLabel);
        textStack.Children.Add(specialtyLabel);
        textStack.Children.Add(rankLabel);

        var stack = new StackLayout { Orientation = StackOrientation.Horizontal };
        stack.Children.Add(image);
        stack.Children.Add(textStack);

        // Each doctor row passes its doctor object to DetailDoctorCommand.
        return TappableBorder(stack, "DetailDoctorCommand");
    }

    /// <summary>
    /// Wraps an item in a rounded card whose tap runs the page view model's command with the item.
    /// </summary>
    private Border TappableBorder(View content, string command)
    {
        var tap = new TapGestureRecognizer();
        // Inside a template the BindingContext is the item, so the command is read from the page.
        // For example, command "DetailCommand" gives the path "BindingContext.DetailCommand"
        // resolved on this page.
        tap.SetBinding(TapGestureRecognizer.CommandProperty, new Binding("BindingContext." + command, source: this));
        // The path "." binds the item itself, so the command receives the whole item rather than
        // one of its properties.
        tap.SetBinding(TapGestureRecognizer.CommandParameterProperty, new Binding("."));

        var border = new Border
        {
            Margin = new Thickness(0),
            Padding = new Thickness(5),
            BackgroundColor = Colors.White,
            StrokeShape = new RoundRectangle { CornerRadius = new CornerRadius(10) },
            StrokeThickness = 1,
            Content = content
        };
        // The recognizer sits on the border, so a tap anywhere inside the card, padding included,
        // fires the command.
        border.GestureRecognizers.Add(tap);
        return border;
    }
}
