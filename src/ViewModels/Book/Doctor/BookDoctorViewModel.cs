/*
 * Two view models for booking a doctor. BookDoctorViewModel builds a calendar of one month's days
 * with weekday labels and rebuilds it whenever the month or year changes. The user picks a day and
 * a time, then it opens DetailBookDoctorView with the doctor, a date string and the time.
 * DetailBookDoctorViewModel fills patient and doctor fields for confirmation, and its
 * ConfirmCommand sends the booking through BookService and shows the result.
 */
using CommunityToolkit.Maui.Alerts;
using CommunityToolkit.Maui.Views;
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.Services.Book;
using HealthCare.Views.Book.Doctor;
using Microsoft.Maui.Networking;
using System.Collections.ObjectModel;
using System.Windows.Input;

namespace HealthCare.ViewModels.Book.Doctor
{
    public class BookDoctorViewModel:BaseViewModel
    {
        /// <summary>
        /// One calendar cell: the day number and a short weekday label. Id is set to 1 for every
        /// cell, and Color is not set here.
        /// </summary>
        public class Ngay_Thu_Trong_Thang
        {
            public int Id { get; set; }
            public string Thu_Trong_Tuan { get; set; }

            public int Ngay { get; set; }

            public string Color { get; set; }
        }

        /// <summary>
        /// Rebuilt as a new collection on every month or year change; the change is notified.
        /// </summary>
        public ObservableCollection<Ngay_Thu_Trong_Thang> List_Ngay_Thu { get; private set; }

        private List<int> list_month;
        public List<int> List_Month { get => list_month; set => SetProperty(ref list_month, value); }

        private int select_thang = DateTime.Now.Month;

        /// <summary>
        /// Changing the month, or the year below, regenerates the calendar for the new month and
        /// year pair.
        /// </summary>
        public int Select_thang
        {
            get => select_thang;
            set
            {
                SetProperty(ref select_thang, value);
                Create_List_Ngay_Trong_Thang(select_thang,Select_nam);
            }

        }


        private List<int> list_year;
        public List<int> List_Year { get => list_year; set => SetProperty(ref list_year, value); }


        
        private int select_nam = DateTime.Now.Year;
        public int Select_nam
        {
            get => select_nam;
            set
            {
                SetProperty(ref select_nam, value);
                Create_List_Ngay_Trong_Thang(Select_thang, select_nam);
            }
                
        }
        /// <summary>
        /// Bound to the time picker; only its short time string is passed on.
        /// </summary>
        private DateTime thoi_gian = DateTime.Now;
        public DateTime Thoi_Gian
        {
            get => thoi_gian;
            set => SetProperty(ref thoi_gian, value);

        }
        private bool check = true;
        public bool Check
        {
            get => check;
            set => SetProperty(ref check, value);
        }

        public ICommand BookDoctorCommand { get; private set; }

        public ICommand BackCommand { get; set; }

        public ICommand Chon_Ngay_Command { get; set; }

        /// <summary>
        /// 0 means no day is chosen. Chon_Ngay_Command sets it, and Create_List_Ngay_Trong_Thang
        /// resets it when the day does not exist in the new month.
        /// </summary>
        private int Ngay_kham;
        public BookDoctorViewModel(ListDoctorViewModel.List_Bac_Si data)
        {
            InitList();


            Chon_Ngay_Command = new Command((e) =>
            {
                var _e = e as Ngay_Thu_Trong_Thang;
                Ngay_kham = _e.Ngay;

            });



            BookDoctorCommand = new Command(async() =>
            {
                if (Ngay_kham == 0)
                    await Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng chọn ngày ", "Ok");
                else
                {
                    // For year 2024, month 3 and day 7 this builds "2024 - 3 - 7", with no zero
                    // padding. The detail page later joins it with the time to form BookingTime.
                    var time = Select_nam.ToString() + " - " + Select_thang.ToString() + " - " + Ngay_kham.ToString();
                    // The doctor is passed on and the package id is 5.
                    await Application.Current.MainPage.Navigation.PushAsync(new DetailBookDoctorView( data,time, this.Thoi_Gian.ToShortTimeString(),5));
                }

            });

            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });
        }




        /// <summary>
        /// Months run 1 to 12 and years 2023 to 2099, since the loops stop before 13 and 2100. The
        /// calendar then opens on today's month.
        /// </summary>
        private void InitList()
        {
            List_Month = new List<int>();

            for(int i = 1; i < 13; i++) 
                List_Month.Add(i);

            List_Year = new List<int>();
            for (int j = 2023; j < 2100; j++)
                List_Year.Add(j);


            int thang = DateTime.Now.Month;
            int nam = DateTime.Now.Year;

            Create_List_Ngay_Trong_Thang(thang,nam);
        }

        /// <summary>
        /// The whole collection is replaced instead of cleared. Because the property has a plain
        /// private setter, the change is announced by the OnPropertyChanged call at the end.
        /// </summary>
        public void Create_List_Ngay_Trong_Thang(int thang, int nam)
        {
            List_Ngay_Thu = new ObservableCollection<Ngay_Thu_Trong_Thang>();

            // DaysInMonth handles leap years; for example, February 2024 gives 29 cells and
            // February 2023 gives 28.
            int days = DateTime.DaysInMonth(nam, thang);
            // A chosen day the new month lacks (e.g. 31 after switching to February) is dropped.
            if (Ngay_kham > days)
                Ngay_kham = 0;

            for (int i = 1; i <= days; i++)
            {
                var a = new DateTime(nam, thang, i);
                string th = "";


                // Days are matched by their English enum name. Tuesday to Saturday map to T3 to T7
                // and Sunday maps to CN; Monday is the only day left, so it falls through to T2.
                if (a.DayOfWeek.ToString() == "Tuesday")
                    th = "T3";
                else if (a.DayOfWeek.ToString() == "Wednesday")
                    th = "T4";
                else if (a.DayOfWeek.ToString() == "Thursday")
                    th = "T5";
                else if (a.DayOfWeek.ToString() == "Friday")
                    th = "T6";
                else if (a.DayOfWeek.ToString() == "Saturday")
                    th = "T7";
                else if (a.DayOfWeek.ToString() == "Sunday")
                    th = "CN";
                else
                    th = "T2";


                    List_Ngay_Thu.Add(new Ngay_Thu_Trong_Thang()
                    {
                    Id = 1,
                    Thu_Trong_Tuan = th,
                    Ngay = i


                });
            }
            OnPropertyChanged(nameof(List_Ngay_Thu));
        }


    }




   



    

    /// <summary>
    /// Holds the patient's profile fields and the chosen doctor, date and time for the confirmation
    /// page, and sends the booking.
    /// </summary>
    public class DetailBookDoctorViewModel : BaseViewModel
    {
        private string ho_ten;
        public string Ho_Ten
        {
            get => ho_ten;

            set => SetProperty(ref ho_ten, value);
        }

        private string sdt;
        public string SDT
        {
            get => sdt;

            set => SetProperty(ref sdt, value);
        }

        /// <summary>
        /// Shows today's date until the profile load replaces it.
        /// </summary>
        private string ngay_sinh = DateTime.Now.ToShortDateString();
        public string Ngay_Sinh
        {
            get => ngay_sinh;
            set => SetProperty(ref ngay_sinh, value);
        }

       

        private string sex;
        public string Sex
        {
            get => sex;

            set => SetProperty(ref sex, value);
        }

        private string ten_bs;
        public string Ten_BS
        {
            get => ten_bs;
            set => SetProperty(ref ten_bs, value);
        }


        private string ck_bs;
        public string CK_BS
        {
            get => ck_bs;
            set => SetProperty(ref ck_bs, value);
        }

        private byte[] image_bs;
        public byte[] Image_BS
        {
            get => image_bs;
            set => SetProperty(ref image_bs , value);
        }

        private string ngay_kham;
        public string Ngay_Kham
        {
            get => ngay_kham;
            set => SetProperty(ref ngay_kham, value);
        }

        private string gio_kham;
        public string Gio_Kham
        {
            get => gio_kham;
            set => SetProperty(ref gio_kham, value);
        }

        private string ly_do;
        public string Ly_Do
        {
            get => ly_do;

            set => SetProperty(ref ly_do, value);
        }

        AccountService accountService=new AccountService();

        public ICommand BackCommand { get; private set; }
        public ICommand ConfirmCommand { get; private set; }

        private BookService bookService=new BookService();

        /// <summary>
        /// InitList is async void and is not awaited, so the fields may fill in after the commands
        /// are created.
        /// </summary>
        public DetailBookDoctorViewModel(ListDoctorViewModel.List_Bac_Si data,string ngay_kham,string gio_kham,int id_goi_kham)
        {
            InitList(data, ngay_kham, gio_kham, id_goi_kham);
            ConfirmCommand = new Command(async () =>
            {
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                    await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                else
                {
                    var info = new Item_Book_Info_Input();
                    info.Visit_TypeID = id_goi_kham;
                    // Reason, doctor name and specialty are packed into one text field; for
                    // example, "Ho", "A" and "B" give "Ho / A / B".
                    info.DescriptionHealth = Ly_Do + " / " + Ten_BS + " / " + CK_BS;
                    // For example, "2024 - 3 - 7" and "9:30 AM" give "2024 - 3 - 7 9:30 AM". The
                    // time format follows the device culture.
                    info.BookingTime = Ngay_Kham + " " + Gio_Kham;
                    info.Booking_ResourceID = 2;
                    info.ID = null;
                    info.Relatives = null;


                    var book_info_input = new Book_Info_Input();
                    book_info_input.info = info;

                    string check = await bookService.Dang_ky_lich_kham(book_info_input,false,false,null);


                    // The service's returned text is shown as-is; the success popup opens
                    // afterwards only when it is the service's success text.
                    await Application.Current.MainPage.DisplayAlert("Thông báo", check, "Ok");
                    // The popup opens only when the returned text equals the service's success
                    // constant, and only after the alert is dismissed.
                    if (check == BookService.Dat_Lich_Thanh_Cong)
                        Application.Current.MainPage.ShowPopup(new BookDoctorSuccessView());

                }
                   



            });

            BackCommand = new Command(async () =>
            {
               
                    await Application.Current.MainPage.Navigation.PopAsync();


            });
        }



        /// <summary>
        /// When offline, neither patient nor doctor fields are set, so the page keeps its defaults.
        /// </summary>
        public async void InitList(ListDoctorViewModel.List_Bac_Si data, string ngay_kham, string gio_kham, int id_goi_kham)
        {
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
            else
            {
                // The profile call runs on a thread-pool task, and the calling thread waits for
                // its result before any field is set.
                var info = Task.Run(async () =>
                {
                    return await accountService.GetData_PatientInfo();
                }).Result;

                // With no profile, patient fields keep their defaults, but the doctor and
                // appointment fields are still filled.
                if (info is not null)
                {
                    Ho_Ten = !String.IsNullOrEmpty(info.FullName) ? info.FullName : "";
                    SDT = info.Phone;
                    // A stored birthday is parsed and shown as a short date in the current
                    // culture; an empty one falls back to today.
                    Ngay_Sinh = !String.IsNullOrEmpty(info.Birthday) ? DateTime.Parse(info.Birthday).ToShortDateString() : DateTime.Now.ToShortDateString();
                    Sex = info.Sex;
                }

                this.Ten_BS = data.Ten_Bac_Si;
                this.CK_BS = data.Vi_Tri;
                this.Image_BS = data.IMG;
                this.Ngay_Kham = ngay_kham;
                this.Gio_Kham = gio_kham;
            }
            
        }
    }

   
}
