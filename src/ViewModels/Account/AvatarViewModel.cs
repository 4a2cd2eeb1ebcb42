/*
 * Shows the patient's current avatar, lets the user pick a new image, and uploads it. Init decodes
 * the stored avatar, a base64 text that may carry a prefix ending in a comma, into an image
 * source. The pick command keeps both an open stream for the preview and the file path. The upload
 * command later reads the file again from that path, encodes it as base64 and sends it through
 * AccountService.
 */
using CommunityToolkit.Maui.Alerts;
using HealthCare.Services.Account;
using System;
using System.IO;
using System.Net;
using System.Windows.Input;
using HealthCare.Services.Login;
using HealthCare.Models;
using HealthCare.Views;

namespace HealthCare.ViewModels.Account
{
    public class AvatarViewModel : BaseViewModel
    {
        AccountService accountService = new AccountService();
        /// <summary>
        /// Holds the stream of the picked file; the factory given to ImageSource.FromStream returns
        /// this same stream every time it is invoked.
        /// </summary>
        public Stream stream { get; set; }
        string File_Path { get; set; }
        public ICommand TapBackCommand { get; private set; }
        public ICommand chonanhCommand { get; private set; }

        private ImageSource myimage;
        public ImageSource myImage
        {
            get => myimage;
            set => SetProperty(ref myimage, value);
        }
        public ICommand Update_Image { get; private set; }
        public AvatarViewModel()
        {
            // Init is async void, so the constructor continues past its first await and the stored
            // avatar appears whenever the fetch completes.
            Init();

            TapBackCommand = new Command(async () =>
            {

                await App.Current.MainPage.Navigation.PopAsync();

            });
            chonanhCommand = new Command(async () =>
            {

                var result = await FilePicker.PickAsync(new PickOptions
                {
                    PickerTitle = "Vui lòng chọn hình ảnh",
                    FileTypes = FilePickerFileType.Images,


                });


                if (result == null)
                {

                    return;

                }


                // A cancelled pick returns early, leaving the previous preview, stream and path in
                // place.
                stream = await result.OpenReadAsync();
                this.myImage = ImageSource.FromStream(() => this.stream);
                // Update_Image reads this path, so the upload sends the file as it is on disk at
                // save time, not the preview stream.
                File_Path = result.FullPath;

            });

            Update_Image = new Command(async () =>
            {

                if (Microsoft.Maui.Networking.Connectivity.Current.NetworkAccess != Microsoft.Maui.Networking.NetworkAccess.Internet)
                {
                    await App.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");

                }
                else
                {
                    // Without a prior pick the path is empty and the user is asked to choose an
                    // image first.
                    if (!string.IsNullOrEmpty(File_Path))
                    {
                        string base64_img = Convert.ToBase64String(File.ReadAllBytes(File_Path));
                        string rs = await accountService.UpdatePatientAvatar(base64_img);
                        await App.Current.MainPage.DisplayAlert("Thông báo", rs, "Ok");


                    }
                    else
                    {
                        await App.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng chọn ảnh trước khi lưu", "Ok");
                    }
                }



            });
        }

        public async void Init()
        {
            if (Microsoft.Maui.Networking.Connectivity.Current.NetworkAccess != Microsoft.Maui.Networking.NetworkAccess.Internet)
            {
                await App.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");

            }
            else
            {
                accountService = new AccountService();

                ADM_Patients_Info _Client_Info = await accountService.GetData_PatientInfo();
                if (_Client_Info != null)
                {

                    if (!String.IsNullOrEmpty(_Client_Info.Avatar))
                    {
                        // Only the text after the first comma is decoded, so
                        // "data:image/png;base64,AAAA" yields "AAAA". Without a comma IndexOf
                        // returns -1 and Substring(0) keeps the whole string.
                        int IndexOf = _Client_Info.Avatar.IndexOf(",");
                        string base64data = _Client_Info.Avatar.Substring(IndexOf + 1);
                        var stream_img = new MemoryStream(Convert.FromBase64String(base64data));

                        this.myImage = ImageSource.FromStream(() => stream_img);
                    }

                }
            }
        }
    }
}
