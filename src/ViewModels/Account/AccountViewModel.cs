/*
 * Shows the account menu and the patient's basic details, and routes each menu tap to its page.
 * The page is expected to call InitList, which fetches the patient profile through AccountService.
 * InitList follows the patient's client id to a second patient record and then to the medical card
 * list, and finally publishes a fixed list of AccountModel menu entries. DetailCommand reads the
 * Id of the tapped entry, so the Ids built in InitList and the branches in DetailCommand must stay
 * in step. The remaining commands push the hotline and booking pages.
 */
using CommunityToolkit.Maui.Alerts;
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.Services.Login;
using HealthCare.Views.Account;
using HealthCare.Views.Book;
using HealthCare.Views.Hotline;
using HealthCare.Views.Login;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using System.Windows.Input;

namespace HealthCare.ViewModels.Account
{
    public class AccountViewModel : BaseViewModel
    {
        private IList<AccountModel> _reminderList;
        public IList<AccountModel> ReminderList
        {
            get { return _reminderList; }
            set
            {
                SetProperty(ref _reminderList, value);
            }
        }
        /// <summary>
        /// Set by InitList to the patient's client id, or "0" when that id is empty; menu entry 4
        /// passes it to AddPeopleView.
        /// </summary>
        private string Id_Patient { get; set; }
        private string Id_Patient_ADM { get; set; }
        private string ho_ten;
        public string Ho_Ten
        {
            get => ho_ten;
            set => SetProperty(ref ho_ten, value);
        }
        private string ma_bn;
        public string Ma_BN
        {
            get => ma_bn;
            set => SetProperty(ref ma_bn, value);
        }
        private bool co_data_the_y_te;
        /// <summary>
        /// InitList sets this only when the card list comes back non-null, and no code here sets it
        /// to false; it gates menu entry 6 in DetailCommand.
        /// </summary>
        public bool Co_data_the_y_te
        {
            get => co_data_the_y_te;
            set => SetProperty(ref co_data_the_y_te, value);
        }
        private List<string> list_data_the_y_te;
        public List<string> List_data_the_y_te
        {
            get => list_data_the_y_te;
            set => SetProperty(ref list_data_the_y_te, value);
        }
        private string version_app;
        public string Version_App
        {
            get => version_app;
            set => SetProperty(ref version_app, value);
        }
        private bool load;
        /// <summary>
        /// InitList raises Load and clears Done_Load before fetching, then swaps them once the menu
        /// list has been published.
        /// </summary>
        public bool Load
        {
            get => load;
            set => SetProperty(ref load, value);
        }

        private bool done_load;
        public bool Done_Load
        {
            get => done_load;
            set => SetProperty(ref done_load, value);
        }
        public ICommand DetailCommand { get; set; }

        public ICommand Popup_Lien_He { get; set; }
        public ICommand Popup_Booking { get; set; }
        /// <summary>
        /// InitList replaces this with a fresh instance on each call, so the initial instance is
        /// used only until the first load.
        /// </summary>
        AccountService accountService = new AccountService();
        /// <summary>
        /// Stays null until the user confirms logout in DetailCommand.
        /// </summary>
        LoginService loginService;
        public AccountViewModel()
        {

            Popup_Lien_He = new Command(async () =>
            {

                await App.Current.MainPage.Navigation.PushAsync(new HotlineView());

            });

            Popup_Booking = new Command(async () =>
            {

                await App.Current.MainPage.Navigation.PushAsync(new BookView());

            });

            // Reads the Id of the tapped AccountModel: Ids 1 to 4, 7 and 8 each push a page, 5
            // shows a notice, 6 opens the card page only when card data was loaded, and any other
            // Id, such as the 9 given to the last menu entry, falls through to the logout prompt.
            DetailCommand = new Command(async (e) =>
            {
                var item = e as AccountModel;
                if (item.Id == 1)
                {

                    await App.Current.MainPage.Navigation.PushAsync(new AccountInfoView());
                }
                else if (item.Id == 2)
                {
                    await App.Current.MainPage.Navigation.PushAsync(new AvatarView());
                }
                else if (item.Id == 3)
                {
                    await App.Current.MainPage.Navigation.PushAsync(new ChangePassView(true));
                }
                else if (item.Id == 4)
                {
                    await App.Current.MainPage.Navigation.PushAsync(new AddPeopleView(this.Id_Patient));
                }
                else if (item.Id == 5)
                {

                    await App.Current.MainPage.DisplayAlert("Thông báo", "Chức năng đang hoàn thiện", "Ok");
                }
                else if (item.Id == 6)
                {
                    if (Co_data_the_y_te != true)
                    {
                        await App.Current.MainPage.DisplayAlert("Thông báo", "Hiện tại chưa có thông tin thẻ y tế", "Ok");
                    }
                    else
                    {
                        await App.Current.MainPage.Navigation.PushAsync(new MedicalCardView(List_data_the_y_te));
                    }
                }
                else if (item.Id == 7)
                {
                    await App.Current.MainPage.Navigation.PushAsync(new DrugsView());
                }
                else if (item.Id == 8)
                {
                    await App.Current.MainPage.Navigation.PushAsync(new QRCodeView());
                }
                else
                {
                    // The logout runs only when the tapped label is "Có", the destruction button;
                    // choosing cancel or dismissing the sheet leaves the user on this page.
                    var r = await App.Current.MainPage.DisplayActionSheet("Bạn muốn đăng xuất ? ", "Ở lại", "Có");
                    if (r == "Có")
                    {
                        loginService = new LoginService();
                        // The saved login info is deleted first, then the root page is replaced by
                        // LoginView, which discards the whole current navigation stack.
                        loginService.Delete_Info_Login();
                        App.Current.MainPage = new LoginView();
                    }
                }

            });
        }

        /// <summary>
        /// When offline, this only shows a snackbar and leaves every property as it was. When
        /// online, it loads the profile, the optional medical card data and then the menu, in that
        /// order.
        /// </summary>
        public async Task InitList()
        {

            if (Connectivity.NetworkAccess != NetworkAccess.Internet)
            {
                await App.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");

            }
            else
            {
                Load = true;
                Done_Load = false;
                Version_App = AppInfo.Current.VersionString;

                List<AccountModel> list_data_menu = new List<AccountModel>();
                // Replaced with an empty list before the service calls so that the bound menu is
                // empty while loading.
                ReminderList = new List<AccountModel>();
                accountService = new AccountService();

                // The start of a chain of three calls: the profile, then the patient by client id,
                // then the card list by that patient's PatientsCode.
                ADM_Patients_Info _patients_Info = await accountService.GetData_PatientInfo();
                if (_patients_Info != null)
                {
                    // The display name falls back to the phone number when FullName is null or
                    // empty.
                    this.Ho_Ten = String.IsNullOrEmpty(_patients_Info.FullName) ? _patients_Info.Phone : _patients_Info.FullName;
                    this.Ma_BN = String.IsNullOrEmpty(_patients_Info.UserName) ? "" : _patients_Info.UserName;
                    this.Id_Patient = String.IsNullOrEmpty(_patients_Info.IdPatitentsClient) ? "0" : _patients_Info.IdPatitentsClient;
                    this.Id_Patient_ADM = _patients_Info.ID.ToString();
                    // The card lookup runs only when a client id exists. A null result at either
                    // later step leaves Co_data_the_y_te and List_data_the_y_te unchanged.
                    if (!String.IsNullOrEmpty(_patients_Info.IdPatitentsClient))
                    {
                        Patient_Info_ById patient_info = await accountService.GetData_PatientInfo_IdPatient_Client(_patients_Info.IdPatitentsClient);
                        if (patient_info != null)
                        {
                            List<string> list_data_the_y_te = await accountService.GetData_ListMedical_Info(patient_info.PatientsCode);
                            if (list_data_the_y_te != null)
                            {
                                this.Co_data_the_y_te = true;
                                this.List_data_the_y_te = list_data_the_y_te;
                            }
                        }
                    }
                }
                else
                {
                    // With no profile, only Ma_BN is reset; Ho_Ten and both ids keep their earlier
                    // values.
                    this.Ma_BN = "";
                }

                // These Ids select branches in DetailCommand. This list uses 1, 2, 3, 4, 6, 7 and
                // 9, and 9 reaches the logout branch.
                list_data_menu.Add(new AccountModel
                {
                    Id = 1,
                    Ten_Chuc_Nang = "Thông tin cá nhân",
                    Hinh_Anh = "personal_information.png"
                });
                list_data_menu.Add(new AccountModel
                {
                    Id = 2,
                    Ten_Chuc_Nang = "Hình ảnh",
                    Hinh_Anh = "man.png"
                });
                list_data_menu.Add(new AccountModel
                {
                    Id = 3,
                    Ten_Chuc_Nang = "Đổi mật khẩu",
                    Hinh_Anh = "key.png"
                });
                list_data_menu.Add(new AccountModel
                {
                    Id = 4,
                    Ten_Chuc_Nang = "Thành viên gia đình",
                    Hinh_Anh = "people.png"
                });
                list_data_menu.Add(new AccountModel
                {
                    Id = 6,
                    Ten_Chuc_Nang = "Thẻ Y tế",
                    Hinh_Anh = "card.png"
                });
                list_data_menu.Add(new AccountModel
                {
                    Id = 7,
                    Ten_Chuc_Nang = "Toa Thuốc",
                    Hinh_Anh = "drugs.png"
                });

                list_data_menu.Add(new AccountModel
                {
                    Id = 9,
                    Ten_Chuc_Nang = "Đăng xuất",
                    Hinh_Anh = "power.png"
                });
                // The full menu is published in one assignment, so the view sees either an empty
                // list or the finished list.
                ReminderList = list_data_menu;
                Load = false;
                Done_Load = true;

            }
        }


        /// <summary>
        /// A single menu entry: Id chooses the branch in DetailCommand, and Hinh_Anh holds a .png
        /// file name.
        /// </summary>
        public class AccountModel
        {
            public int Id { get; set; }
            public string Ten_Chuc_Nang { get; set; }
            public string Hinh_Anh { get; set; }
        }
    }
}
