/*
 * Backs a home screen. It gathers the patient's name and avatar, the latest visit's measurements,
 * a fixed four-entry menu, up to four news banners, the specialist list and up to four doctors,
 * and exposes commands that push feature or detail pages onto the current navigation stack.
 * InitList is the entry point: it fills each bound collection in turn, then starts List_Bac_Si and
 * Check_Version_App without awaiting them. Every loader shows a snackbar and returns early when
 * the device lacks internet access. Images arrive as base64 text and are turned into byte arrays
 * for binding.
 */
using CommunityToolkit.Maui.Alerts;
using CommunityToolkit.Mvvm.ComponentModel;
using CommunityToolkit.Mvvm.Messaging;
using HealthCare.Data;
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.Services.Book.Doctor;
using HealthCare.Services.Login;
using HealthCare.Services.Main;
using HealthCare.Services.MedicalSpecialist;
using HealthCare.Services.News;
using HealthCare.ViewModels.Book.Doctor;
using HealthCare.Views;
using HealthCare.Views.Book;
using HealthCare.Views.Book.Doctor;
using HealthCare.Views.FileUser;
using HealthCare.Views.Hotline;
using HealthCare.Views.MedicalSpecialist;
using HealthCare.Views.News;
using HealthCare.Views.ServicePackage;
using Newtonsoft.Json;
using System.Windows.Input;
namespace HealthCare.ViewModels.Main
{
    /// <summary>
    /// All data stays empty until InitList runs, because the constructor only wires the commands.
    /// </summary>
    public class Main2ViewModel : BaseViewModel
    {
        /// <summary>
        /// These hold the last visit's date, weight, height, BMI value and its looked-up result as
        /// display text, and InitList adds unit suffixes to weight and height.
        /// </summary>
        string ngaykham, cannang, chieucao, bmi, ketqua;
        /// <summary>
        /// InitList sets Load to true and Done_Load to false before loading, and swaps them at its
        /// end. When it returns early for lack of network, neither flag changes.
        /// </summary>
        bool load;
        bool done_load;
        public string NgayKham
        {
            get => ngaykham;
            set => SetProperty(ref ngaykham, value);
        }
        public string CanNang
        {
            get => cannang;
            set => SetProperty(ref cannang, value);
        }
        public string ChieuCao
        {
            get => chieucao;
            set => SetProperty(ref chieucao, value);
        }
        public string BMI
        {
            get => bmi;
            set => SetProperty(ref bmi, value);
        }
        public string KetQua
        {
            get => ketqua;
            set => SetProperty(ref ketqua, value);
        }
        public bool Load
        {
            get => load;
            set => SetProperty(ref load, value);
        }
        public bool Done_Load
        {
            get => done_load;
            set => SetProperty(ref done_load, value);
        }
        /// <summary>
        /// The setter compares references only. Assigning the same list instance again raises no
        /// notification even if its contents changed, which is why InitList always assigns a new
        /// list.
        /// </summary>
        private IList<SelectModel> _selectList;
        public IList<SelectModel> SelectList
        {
            get { return _selectList; }
            set
            {
                if (_selectList == value) return;
                _selectList = value;
                OnPropertyChanged(nameof(SelectList));
            }
        }
        /// <summary>
        /// A menu entry. Id selects the page in SelectedCommand, and Hinh_Anh holds an image file
        /// name.
        /// </summary>
        public class SelectModel
        {
            public int Id { get; set; }
            public string Ten_Chuc_Nang { get; set; }
            public string Hinh_Anh { get; set; }
        }
        private IList<List_Chuyen_Khoa> _list_CK;
        public IList<List_Chuyen_Khoa> List_CK
        {
            get => _list_CK;
            set => SetProperty(ref _list_CK, value);
        }
        /// <summary>
        /// A specialist entry. Hinh_Anh holds decoded icon bytes, while Ten_Chuyen_Khoa and
        /// Description are what DetailCommand passes on.
        /// </summary>
        public class List_Chuyen_Khoa
        {
            public int Id { get; set; }
            public string Ten_Chuyen_Khoa { get; set; }
            public byte[] Hinh_Anh { get; set; }
            public string Description { get; set; }
        }
        private IList<Banner> _list_banner;
        public IList<Banner> List_Banner
        {
            get => _list_banner;
            set => SetProperty(ref _list_banner, value);
        }
        /// <summary>
        /// InitList fills only Id, Content and Hinh_Anh, so Title and Ngay_Tao stay null here.
        /// DetailBannerCommand hands Content to the banner page.
        /// </summary>
        public class Banner
        {
            public int Id { get; set; }
            public string Content { get; set; }
            public byte[] Hinh_Anh { get; set; }
            public string Title { get; set; }
            public string Ngay_Tao { get; set; }
        }
        /// <summary>
        /// InitList first sets an empty list here. List_Bac_Si then clears it and replaces it with
        /// at most four doctors.
        /// </summary>
        private IList<ListDoctorViewModel.List_Bac_Si> _list_BS;
        public IList<ListDoctorViewModel.List_Bac_Si> List_BS
        {
            get => _list_BS;
            set => SetProperty(ref _list_BS, value);
        }
        string name;
        bool isbusy;
        public string Name
        {
            get => name;
            set => SetProperty(ref name, value);
        }
        public bool IsBusy
        {
            get => isbusy;
            set => SetProperty(ref isbusy, value);
        }
        /// <summary>
        /// Holds the avatar bytes decoded from the patient's Avatar text. It is left unchanged when
        /// Avatar is empty or no patient is found.
        /// </summary>
        byte[] myimage;
        public byte[] myImage
        {
            get => myimage;
            set => SetProperty(ref myimage, value);
        }
        /// <summary>
        /// Icon_Banner and Icon_CK are scratch slots during InitList: each loop writes the decoded
        /// icon here and copies the reference into the item. An item with an empty icon therefore
        /// receives the previous item's bytes, or null if none came before.
        /// </summary>
        byte[] icon_banner;
        public byte[] Icon_Banner
        {
            get => icon_banner;
            set => SetProperty(ref icon_banner, value);
        }
        byte[] icon_ck;
        public byte[] Icon_CK
        {
            get => icon_ck;
            set => SetProperty(ref icon_ck, value);
        }
        /// <summary>
        /// The view binds these commands. The Command&lt;object&gt; ones receive the tapped item
        /// and act only when it has the expected type.
        /// </summary>
        public ICommand SelectedCommand { get; set; }
        public ICommand DetailBannerCommand { get; set; }
        public ICommand BMICommand { get; set; }
        public ICommand ListBacSi_Command { get; set; }
        public ICommand DetailDoctorCommand { get; set; }
        public ICommand DetailCommand { get; set; }
        public ICommand ListBanner_Command { get; set; }
        public ICommand Popup_Lien_He { get; set; }
        public ICommand Popup_Booking { get; set; }
        /// <summary>
        /// These service clients are created with the view model. The loaders replace most of them
        /// with fresh instances before each call, but mainService is only ever the one made here.
        /// </summary>
        DoctorService doctorService = new DoctorService();
        LoginService loginService = new LoginService();
        AccountService accountService = new AccountService();
        MainService mainService = new MainService();
        NewsService newsService = new NewsService();
        MedicalSpecialistService medicalSpecialistService = new MedicalSpecialistService();
        public Main2ViewModel()
        {
            Popup_Lien_He = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PushAsync(new HotlineView());
            });
            Popup_Booking = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PushAsync(new BookView());
            });
            // Ids 1 to 4 must match the Ids built in InitList, and an item with any other Id does
            // nothing. Ids 1 and 4 open the same pages as Popup_Booking and Popup_Lien_He.
            SelectedCommand = new Command<object>(async (e) =>
            {
                if (e is SelectModel item)
                {
                    if(item.Id == 1)
                    {
                        await Application.Current.MainPage.Navigation.PushAsync(new BookView());
                    }    
                    if(item.Id == 2)
                    {
                        await Application.Current.MainPage.Navigation.PushAsync(new FileUserView());
                    }
                    if(item.Id == 3)
                    {
                        await Application.Current.MainPage.Navigation.PushAsync(new ServicePackageView());
                    }
                    if(item.Id == 4)
                    {
                        await Application.Current.MainPage.Navigation.PushAsync(new HotlineView());
                    }
                }
            });
            ListBacSi_Command = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PushAsync(new ListDoctorView());
            });
            DetailBannerCommand = new Command<object>(async (e) =>
            {
                if (e is Banner b)
                {
                    await Application.Current.MainPage.Navigation.PushAsync(new BannerView(b.Content));
                }
            });
            // The item is cast with as, then Gioi_Thieu is filled for doctors whose full name
            // matches one of the upper-case names exactly. The text is written onto the tapped
            // item itself, so it stays on that entry in List_BS. Any other doctor is shown with
            // whatever Gioi_Thieu it already holds, which List_Bac_Si never sets.
            DetailDoctorCommand = new Command<object>(async (e) =>
            {
                var b = e as ListDoctorViewModel.List_Bac_Si;
                if(b.Ten_Bac_Si == "PHẠM THU HÀ")
                {
                    b.Gioi_Thieu = "•	Tốt nghiệp bằng CK2 tại Trường Đại học Y Phạm Ngọc Thạch.\r\n•	Giảng viên Trường Trung cấp Y tế Long An và Trưởng Khoa Y - Điều dưỡng Trường Cao đẳng Bách Việt.\r\n•	Có hơn 30 năm kinh nghiệm trong công tác khám và điều trị sản phụ khoa. Ngoài ra, bác sĩ còn thực hiện giảng dạy lâm sàng cho HS-SV tại Bệnh viện Đa khoa tỉnh Long An.\r\n";
                }    
                if(b.Ten_Bac_Si == "LÊ QUỐC HẢI")
                {
                    b.Gioi_Thieu = "Tốt nghiệp bác sĩ hệ chính quy CK1 chuyên ngành Tai Mũi Họng tại Trường Đại học Y Phạm Ngọc Thạch.\r\nVới 20 năm kinh nghiệm khám chữa bệnh, từng giữ chức vụ Trưởng khoa tại Bệnh viện Bình Chánh từ năm 2006-2010\r\nĐược đào tạo bài bản về Tai Mũi Họng người lớn và nhi, nội soi chẩn đoán, phẫu thuật nội soi Tai Mũi Họng, thính học\r\nNgoài chuyên khoa chính, bác sĩ còn tham gia trực cấp cứu trong thời gian 9 năm.\r\n";
                }   
                if(b.Ten_Bac_Si == "HỒ GIA PHÚC")
                {
                    b.Gioi_Thieu = "•	2007: Tốt nghiệp bằng cử nhân ngành Bác sĩ Đa khoa.\r\n•	2013: Tốt nghiệp bằng Thạc sĩ Y học.\r\n•	Hiện tại đang là giảng viên tại Khoa Y - đại học Y dược TPHCM.\r\n•	Bác sĩ có nhiều công trình nghiên cứu khoa học đăng trên các tạp chí Y khoa trong và ngoài nước liên quan đến bệnh lý tiêu hóa và viêm gan.\r\n•	2015: Nghiên cứu về Viêm gan C tại Việt Nam tranh giải thưởng Nhà Nghiên Cứu Khoa học Trẻ tại Hội nghị Bệnh lý Tiêu hóa Thế giới IDDF 2015.\r\n•	2016: Báo cáo Poster tại Hội nghị của Hiệp hội Nghiên cứu Bệnh lý Gan Mật Châu Á Thái Bình Dương APASL.\r\n•	2015-2017: Liên tục tham gia các khóa đào tạo về bệnh lý gan mật tại Hongkong, Talwan, Hà Lan.\r\n•	Ngoài công tác giảng dạy và nghiên cứu khoa học, bác sĩ đảm nhiệm vị trí bác sĩ điều trị phòng khám chuyên khoa sâu viêm gan tại bệnh viện Nguyễn Tri Phương.\r\n";
                }    
                if(b.Ten_Bac_Si == "VŨ MỸ LAN")
                {
                    b.Gioi_Thieu = "•	Tốt nghiệp Bác sĩ đa khoa tại Trường Đại học Y Dược Huế.\r\n•	Hoàn thành xong chương trình chuyên khoa định hướng phụ sản tại Bệnh viện Từ Dũ.\r\n•	Hoàn thành khóa soi tử cung tại trường Đại học Y Dược TPHCM.\r\n•	Hoàn thành khóa siêu âm sản phụ khoa tại Bệnh viện Hùng Vương.\r\n•	2017: Tốt nghiệp chuyên khoa 1 tại Trường Đại học Y Dược TPHCM.\r\n•	Có hơn 6 năm kinh nghiệm khám, điều trị sản phụ khoa.\r\n";
                }    
                if(b.Ten_Bac_Si == "ĐẶNG BẢO NGÂN")
                {
                    b.Gioi_Thieu = "Tốt nghiệp chính quy tại trường Đại học Y Dược TPHCM chuyên ngành Nội tổng quát, đã được đào tạo sau đại học về các bệnh truyền nhiễm như lao và bệnh phổi, viêm gan, các bệnh nội khoa, tim mạch, dinh dưỡng da CDC Hoa Kỳ tổ chức tại Việt Nam, Latvia, Thái Lan (2005, 2006, 2011).\r\nĐã từng làm việc tại Bệnh viện Chợ Rẫy hơn 20 năm và hơn 10 năm tham gia Tổ chức thế giới về di dân (IOM) tại Việt Nam và Thái Lan.\r\n";
                }   
                if(b.Ten_Bac_Si == "PHAN DIỆU HƯƠNG")
                {
                    b.Gioi_Thieu = "•	2017: Tốt nghiệp Thạc sĩ chuyên ngành Da liễu tại Đại học Y Hà Nội\r\nCó hơn 10 năm kinh nghiệm trong lĩnh vực Da liễu và từng tham gia công tác tại trung tâm da liễu 9 năm. Hiện nay, ngoài làm việc tại Jalnolio Health, bác sĩ còn tham gia công tác tại Bệnh viện Đại học Y Dược HCM cơ sở 1.\r\nCó kinh nghiệm lâu năm trong việc điều trị bệnh lý da liễu và thẩm mỹ nội khoa. Có chứng chỉ Laser, thẩm mỹ công nghệ cao, thủ thuật da và kỹ thuật tiêm chất làm đầy.\r\n";
                }    
                if(b.Ten_Bac_Si == "LÝ ĐỨC TÀI")
                {
                    b.Gioi_Thieu = "•	1983-1989: Tốt nghiệp Bác sĩ Đa khoa tại Đại học Y Dược Huế.\r\n•	1990-1992: Bác sĩ khoa Ngoại sản tại Trung tâm Y tế Lộc Ninh.\r\n•	1992-1994: Tốt nghiệp Bác sĩ CK1 tại Đại học Y Dược TPHCM.\r\n•	1994-2002: Trưởng khoa Ngoại tại Trung tâm Y tế Quận 7.\r\n•	2002-2007: Phó Giám Đốc, Phó Bí Thư tại Trung tâm Y tế Quận 7.\r\n•	2007-8/2020: Giám đốc tại Bệnh viện Quận 7.\r\n•	2012-2016: Tốt nghiệp Bác sĩ CK2 tại Đại học Y Dược TPHCM.\r\n";
                }    
                if(b.Ten_Bac_Si == "MAI XUÂN TRÚC")
                {
                    b.Gioi_Thieu = "•	2005: Tốt nghiệp bác sĩ Răng Hàm Mặt tại Đại học Y Dược Huế.\r\n•	2011: Tốt nghiệp Thạc sĩ chuyên ngành Răng Hàm Mặt tại Đại học Y Dược TPHCM.\r\nBác sĩ thường xuyên tham gia các khóa đào tạo liên tục về nha khoa phục hồi, thẩm mỹ.\r\n";
                }    
                // The detail page receives this same object, with the text just assigned; no copy
                // is made here.
                await Application.Current.MainPage.Navigation.PushAsync(new DetailDoctorView(b));
            });
            BMICommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PushAsync(new BMIView());
            });
           
            ListBanner_Command = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PushAsync(new ListBannerView());
            });
            // The specialist page gets only the name and description. The icon bytes are not
            // passed.
            DetailCommand = new Command<object>(async (e) =>
            {
                if (e is List_Chuyen_Khoa b)
                {
                    await Application.Current.MainPage.Navigation.PushAsync(new MedicalSpecialistView(b.Ten_Chuyen_Khoa, b.Description));
                }
            });
        }
        /// <summary>
        /// As an async void method, its callers cannot await it or observe an exception thrown
        /// after its first await. Running it again rebuilds every list from scratch.
        /// </summary>
        public async void InitList()
        {
            if(Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                return;
            }    
            Load = true;
            Done_Load = false;
            // Empty lists are set before any await so entries from an earlier run are dropped
            // first. This also means List_BS is non-null when List_Bac_Si calls Clear on it.
            SelectList = new List<SelectModel>();
            List_CK = new List<List_Chuyen_Khoa>();
            List_BS = new List<ListDoctorViewModel.List_Bac_Si>();
            List_Banner = new List<Banner>();
            accountService = new AccountService();
            loginService = new LoginService();
            // A null patient leaves Name and myImage as they were.
            var patient_info = await accountService.GetData_PatientInfo();
            if (patient_info != null)
            {
                // Name falls back to the phone number when FullName is null or empty.
                if (!string.IsNullOrEmpty(patient_info.FullName))
                {
                    Name = patient_info.FullName;
                }
                else
                {
                    Name = patient_info.Phone;
                }
                if (!string.IsNullOrEmpty(patient_info.Avatar))
                {
                    // Only the text after the first comma is kept, so "data:image/png;base64,XXXX"
                    // yields "XXXX". With no comma, IndexOf gives -1 and Substring(0) keeps the
                    // whole string. Text that is not valid base64 makes FromBase64String throw.
                    int x = patient_info.Avatar.IndexOf(",");
                    string data = patient_info.Avatar.Substring(x + 1);
                    myImage = Convert.FromBase64String(data);
                }
            }    
            var last_visit_data = await loginService.GetLast_Item_History_Visit_Async();
            if (last_visit_data != null)
            {
                // Each missing field becomes empty text. For example, a weight of "65" shows as
                // "65(kg)" and a height of "170" as "170(cm)".
                NgayKham = !string.IsNullOrEmpty(last_visit_data.Date) ? last_visit_data.Date : "";
                CanNang = !string.IsNullOrEmpty(last_visit_data.Weight) ? last_visit_data.Weight + "(kg)" : "";
                ChieuCao = !string.IsNullOrEmpty(last_visit_data.Height) ? last_visit_data.Height + "(cm)" : "";
                BMI = !string.IsNullOrEmpty(last_visit_data.BMI_Result) ? last_visit_data.BMI_Result : "";
                // KetQua is looked up only when a BMI value exists; otherwise it keeps its earlier
                // value.
                if (!string.IsNullOrEmpty(last_visit_data.BMI_Result))
                {
                    KetQua = await loginService.GetBmiInfoByValue(last_visit_data.BMI_Result);
                }
            }
            // The menu is fixed in code, and these Ids drive the branches in SelectedCommand.
            List<SelectModel> selectList = new List<SelectModel>();
            selectList.Add(new SelectModel
            {
                Id = 1,
                Ten_Chuc_Nang = "Đặt lịch khám",
                Hinh_Anh = "calendarbook.png",
            });
            selectList.Add(new SelectModel
            {
                Id = 2,
                Ten_Chuc_Nang = "Tra cứu bệnh án",
                Hinh_Anh = "folder.png",
            });
            selectList.Add(new SelectModel
            {
                Id = 3,
                Ten_Chuc_Nang = "Gói dịch vụ y tế",
                Hinh_Anh = "phone.png",
            });
            selectList.Add(new SelectModel
            {
                Id = 4,
                Ten_Chuc_Nang = "Tư vấn trực tuyến",
                Hinh_Anh = "callonline.png",
            });
            SelectList = selectList;
            newsService = new NewsService();
            var news = await newsService.GetTableEventNewInfo_MB();
            List<Banner> banners = new List<Banner>();
            // dem counts the banners added. Once it reaches 4 the remaining entries are skipped,
            // though the loop still walks them, so seven news entries give banners from the first
            // four.
            int dem = 0;
            foreach (var n in news)
            {
                if(dem < 4)
                {
                    // Each news entry is a separate JSON string, deserialized on its own into
                    // EventNewInfo.
                    var data = JsonConvert.DeserializeObject<EventNewInfo>(n);
                    if (!string.IsNullOrEmpty(data.Icon))
                    {
                        int x = data.Icon.IndexOf(',');
                        string data2 = data.Icon.Substring(x + 1);
                        Icon_Banner = Convert.FromBase64String(data2);
                    }
                    banners.Add(new Banner
                    {
                        Id = data.ID,
                        Content = data.Content,
                        Hinh_Anh = Icon_Banner
                    });
                    dem++;
                }    
            }
            List_Banner = banners;
            medicalSpecialistService = new MedicalSpecialistService();
            List<List_Chuyen_Khoa> list_ck_tam = new List<List_Chuyen_Khoa>();
            var list = await medicalSpecialistService.MedicalSpecialist();
            // A null or empty result leaves List_CK as the empty list set earlier and leaves
            // IsBusy unchanged. IsBusy is set only here and is never reset in this class.
            if (list != null && list.Count > 0)
            {
                foreach (var l in list)
                {
                    // Unlike the banners, every specialist entry is kept, with no count limit.
                    var itemtemp = JsonConvert.DeserializeObject<MedicalSpecialist_Data>(l);
                    if (!string.IsNullOrEmpty(itemtemp.Icon))
                    {
                        int x = itemtemp.Icon.IndexOf(',');
                        string data = itemtemp.Icon.Substring(x + 1);
                        Icon_CK = Convert.FromBase64String(data);
                    }
                    list_ck_tam.Add(new List_Chuyen_Khoa
                    {
                        Id = itemtemp.ID,
                        Ten_Chuyen_Khoa = itemtemp.Name,
                        Hinh_Anh = Icon_CK,
                        Description = itemtemp.Description,
                    });
                }
                List_CK = list_ck_tam;
                IsBusy = true;
            }
            // Neither call is awaited, so Load and Done_Load flip below while the doctor list and
            // the version check may still be running.
            List_Bac_Si();
            Check_Version_App();
            Load = false;
            Done_Load = true;
        }
        /// <summary>
        /// Rebuilds List_BS from the doctor table, keeping the first four doctors whose Rank
        /// contains "II". A rank such as "CKII" or "CKIII" qualifies, but "CKI" does not.
        /// </summary>
        public async void List_Bac_Si()
        {
            if(Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                return;
            }    
            doctorService = new DoctorService();
            var data = await doctorService.GetData_Info_Doctor_Tables();
            // Clear empties the current list instance. If data is null, that emptied list stays in
            // place.
            List_BS.Clear();
            if (data != null)
            {
                List<ListDoctorViewModel.List_Bac_Si> ds = new List<ListDoctorViewModel.List_Bac_Si>();
                foreach (var i in data)
                {
                    if (ds.Count < 4 && i.Rank.IndexOf("II") != -1)
                    {
                        // DoctorIMG is decoded as it stands, with no prefix stripping, unlike the
                        // avatar and the icons.
                        var data2 = Convert.FromBase64String(i.DoctorIMG);
                        ds.Add(new ListDoctorViewModel.List_Bac_Si
                        {
                            Ten_Chuyen_Khoa = i.Specialist,
                            Ten_Bac_Si = i.FullName,
                            Vi_Tri = i.Rank,
                            IMG = data2
                        });
                    }
                }
                List_BS = ds;
            }

        }
        /// <summary>
        /// Opens the store listing when the store reports a newer version than the installed one. A
        /// null store value or a version that fails to parse does nothing.
        /// </summary>
        public async void Check_Version_App()
        {
            if(Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                return;
            }    
            // iOS queries the App Store value, and every other platform uses the Play Store value.
            if(DeviceInfo.Platform == DevicePlatform.iOS)
            {
                string p = await mainService.Get_Info_App_AppleStore();
                if (p != null)
                {
                    // Both strings are parsed as full versions and compared part by part, with
                    // missing parts counting as zero. For example, "1.25" against "1.30" opens the
                    // store. A string that does not parse as a version opens nothing.
                    if (Is_Newer_Version(AppInfo.VersionString, p))
                    {
                        Uri uri = new Uri("https://apps.apple.com/app/id<APP_STORE_ID>");
                        // SystemPreferred uses the platform's in-app browser view where one
                        // exists.
                        await Browser.Default.OpenAsync(uri, BrowserLaunchMode.SystemPreferred);
                    }
                }
            }    
            else
            {
                string p = await mainService.Get_Info_App_CHPlay();
                if (p != null)
                {
                    // Same comparison as on iOS, applied to the Play Store value.
                    if (Is_Newer_Version(AppInfo.VersionString, p))
                    {
                        Uri uri = new Uri("https://play.google.com/store/apps/details?id=<PLAY_STORE_APP_ID>");
                        await Browser.Default.OpenAsync(uri, BrowserLaunchMode.SystemPreferred);
                    }
                }
            }    
        }
        /// <summary>
        /// Version.TryParse needs two to four numeric parts, so a single number like "2", or text
        /// with letters, makes this return false.
        /// </summary>
        private static bool Is_Newer_Version(string installed, string store)
        {
            if (!Version.TryParse(installed, out Version a) || !Version.TryParse(store, out Version b))
            {
                return false;
            }
            a = new Version(a.Major, a.Minor, Math.Max(a.Build, 0), Math.Max(a.Revision, 0));
            b = new Version(b.Major, b.Minor, Math.Max(b.Build, 0), Math.Max(b.Revision, 0));
            return a < b;
        }
    }
}
