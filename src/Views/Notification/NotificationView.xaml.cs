/*
 * Sets up the notification page: it loads a service-account key bundled with the app to initialize
 * the Firebase Admin SDK when no default messaging instance exists, and it pushes the drugs page
 * whenever a stored navigation flag is set. The flag is checked once at construction and again on
 * each PushNotificationReceived message.
 */
using CommunityToolkit.Mvvm.Messaging;
using FirebaseAdmin;
using FirebaseAdmin.Messaging;
using Google.Apis.Auth.OAuth2;
using HealthCare.Data;
using HealthCare.Models;
using HealthCare.ViewModels.Account;
using HealthCare.ViewModels.Notifications;
using HealthCare.Views.Account;
using Message = FirebaseAdmin.Messaging.Message;

namespace HealthCare.Views.Notification;

public partial class NotificationView : ContentPage
{
    NotiViewModel viewModel;
    string _deviceToken;
    public NotificationView()
    {
        
        InitializeComponent();
        WeakReferenceMessenger.Default.Register<PushNotificationReceived>(this, (r, m) =>
        {
            NavigateToPage();
        });
        if(Preferences.ContainsKey("DeviceToken"))
        {
            // If no token was stored, _deviceToken stays null and the view model receives null.
            _deviceToken = Preferences.Get("DeviceToken", "");
        }
        // The async void call is not awaited, so Firebase setup may finish after the constructor
        // returns.
        ReadFireBaseAdminSdk();
        NavigateToPage();
        BindingContext = viewModel = new NotiViewModel(_deviceToken);
    }
    private async void ReadFireBaseAdminSdk()
    {
        var stream = await FileSystem.OpenAppPackageFileAsync("private_key.json");
        var reader = new StreamReader(stream);
        var content = reader.ReadToEnd();
        if (FirebaseMessaging.DefaultInstance == null)
        {
            FirebaseApp.Create(new AppOptions()
            {
                Credential = GoogleCredential.FromJson(content)
            });
        }
    }
    private void NavigateToPage()
    {
        if(Preferences.ContainsKey("NavigationID"))
        {
            var navigationId = Preferences.Get("NavigationID", "");
            var mainPage = Application.Current.MainPage;
            mainPage.Navigation.PushAsync(new DrugsView());
            // Clearing the flag after pushing the page keeps later checks from opening it again.
            Preferences.Remove("NavigationID");
        }
        
    }
}
