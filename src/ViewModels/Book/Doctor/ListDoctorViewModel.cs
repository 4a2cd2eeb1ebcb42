/*
 * Shows a fixed list of twelve specialties and a list of doctors fetched from DoctorService, and
 * opens a detail page for a tapped doctor. The constructor hides both lists, raises Load and
 * starts InitList on a thread-pool task without awaiting it, so the page appears before the data
 * arrives. InitList fills the specialties and decodes each doctor's Base64 image. It then adds the
 * doctors to List_BS on the main thread, reveals both lists once at least one doctor is present
 * and clears Load. DetailCommand writes built-in introduction text for a few doctor names into the
 * tapped item, then pushes DetailDoctorView with it.
 */
using HealthCare.Models;
using HealthCare.Services.Book.Doctor;
using HealthCare.Views.Book.Doctor;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Threading.Tasks;
using System.Windows.Input;

namespace HealthCare.ViewModels.Book.Doctor
{
    public class ListDoctorViewModel : BaseViewModel
    {
        public ICommand DetailCommand { get; private set; }
        public ICommand BackCommand { get; set; }

        /// <summary>
        /// InitList fills this list in place with twelve fixed entries, so the setter never runs
        /// for them.
        /// </summary>
        private List<List_CHuyen_Khoa> _list_CK;
        public List<List_CHuyen_Khoa> List_CK
        {
            get => _list_CK;
            set => SetProperty(ref _list_CK, value);
        }
        /// <summary>
        /// The collection is observable, so each doctor added in InitList reaches the bound list.
        /// It is created here and only privately settable, so it is never null.
        /// </summary>
        public ObservableCollection<List_Bac_Si> List_BS { get; private set; } = new ObservableCollection<List_Bac_Si>();
        /// <summary>
        /// Both visibility flags stay false when the service returns null or no doctors, and are
        /// turned on together otherwise.
        /// </summary>
        private bool show_List_BS;
        public bool Show_List_BS
        {
            get => show_List_BS;
            set => SetProperty(ref show_List_BS, value);
        }
        private bool show_List_CK;
        public bool Show_List_CK
        {
            get => show_List_CK;
            set => SetProperty(ref show_List_CK, value);
        }
        /// <summary>
        /// Load is true from the constructor until InitList ends normally. An exception inside
        /// InitList, such as bad image text, ends it before Load is cleared.
        /// </summary>
        private bool load;
        public bool Load
        {
            get => load;
            set => SetProperty(ref load, value);
        }

        private DoctorService doctorService = new DoctorService();
        public ListDoctorViewModel()
        {
            _list_CK = new List<List_CHuyen_Khoa>();
            Show_List_BS = false;
            Show_List_CK = false;
            Load = true;
            // This task is not awaited, so the constructor returns at once and InitList, with its
            // property changes, runs on a thread-pool thread.
            Task.Run(async () =>
            {
                await InitList();
            });

            // The parameter must be a List_Bac_Si. The as cast yields null for anything else, and
            // the name check below would then throw.
            DetailCommand = new Command(async (e) =>
            {
                var model = e as List_Bac_Si;
                // Names are compared exactly, including case and accents. For the eight matching
                // names, the text is written into the tapped object, which is the same instance
                // held in List_BS, so it persists across taps. Other doctors keep the Gioi_Thieu
                // that InitList leaves null.
                if (model.Ten_Bac_Si == "BÁC SĨ MẪU MỘT")
                    model.Gioi_Thieu = $"•\tTốt nghiệp bằng CK2 tại Trường Đại học Y Phạm Ngọc Thạch.\r\n•\tGiảng viên Trường Trung cấp Y tế Long An và Trưởng Khoa Y - Điều dưỡng Trường Cao đẳng Bách Việt.\r\n•\tCó hơn 30 năm kinh nghiệm trong công tác khám và điều trị sản phụ khoa. Ngoài ra, bác sĩ còn thực hiện giảng dạy lâm sàng cho HS-SV tại Bệnh viện Đa khoa tỉnh Long An.\r\n";
                if (model.Ten_Bac_Si == "BÁC SĨ MẪU HAI")
                    model.Gioi_Thieu = $"Tốt nghiệp bác sĩ hệ chính quy CK1 chuyên ngành Tai Mũi Họng tại Trường Đại học Y Phạm Ngọc Thạch.\r\nVới 20 năm kinh nghiệm khám chữa bệnh, từng giữ chức vụ Trưởng khoa tại Bệnh viện Bình Chánh từ năm 2006-2010\r\nĐược đào tạo bài bản về Tai Mũi Họng người lớn và nhi, nội soi chẩn đoán, phẫu thuật nội soi Tai Mũi Họng, thính học\r\nNgoài chuyên khoa chính, bác sĩ còn tham gia trực cấp cứu trong thời gian 9 năm.\r\n";
                if (model.Ten_Bac_Si == "BÁC SĨ MẪU BA")
                    model.Gioi_Thieu = $"•\t2007: Tốt nghiệp bằng cử nhân ngành Bác sĩ Đa khoa.\r\n•\t2013: Tốt nghiệp bằng Thạc sĩ Y học.\r\n•\tHiện tại đang là giảng viên tại Khoa Y - đại học Y dược TPHCM.\r\n•\tBác sĩ có nhiều công trình nghiên cứu khoa học đăng trên các tạp chí Y khoa trong và ngoài nước liên quan đến bệnh lý tiêu hóa và viêm gan.\r\n•\t2015: Nghiên cứu về Viêm gan C tại Việt Nam tranh giải thưởng Nhà Nghiên Cứu Khoa học Trẻ tại Hội nghị Bệnh lý Tiêu hóa Thế giới IDDF 2015.\r\n•\t2016: Báo cáo Poster tại Hội nghị của Hiệp hội Nghiên cứu Bệnh lý Gan Mật Châu Á Thái Bình Dương APASL.\r\n•\t2015-2017: Liên tục tham gia các khóa đào tạo về bệnh lý gan mật tại Hongkong, Talwan, Hà Lan.\r\n•\tNgoài công tác giảng dạy và nghiên cứu khoa học, bác sĩ đảm nhiệm vị trí bác sĩ điều trị phòng khám chuyên khoa sâu viêm gan tại bệnh viện Nguyễn Tri Phương.\r\n";
                if (model.Ten_Bac_Si == "BÁC SĨ MẪU BỐN")
                    model.Gioi_Thieu = $"•\tTốt nghiệp Bác sĩ đa khoa tại Trường Đại học Y Dược Huế.\r\n•\tHoàn thành xong chương trình chuyên khoa định hướng phụ sản tại Bệnh viện Từ Dũ.\r\n•\tHoàn thành khóa soi tử cung tại trường Đại học Y Dược TPHCM.\r\n•\tHoàn thành khóa siêu âm sản phụ khoa tại Bệnh viện Hùng Vương.\r\n•\t2017: Tốt nghiệp chuyên khoa 1 tại Trường Đại học Y Dược TPHCM.\r\n•\tCó hơn 6 năm kinh nghiệm khám, điều trị sản phụ khoa.\r\n";
                if (model.Ten_Bac_Si == "BÁC SĨ MẪU NĂM")
                    model.Gioi_Thieu = $"Tốt nghiệp chính quy tại trường Đại học Y Dược TPHCM chuyên ngành Nội tổng quát, đã được đào tạo sau đại học về các bệnh truyền nhiễm như lao và bệnh phổi, viêm gan, các bệnh nội khoa, tim mạch, dinh dưỡng da CDC Hoa Kỳ tổ chức tại Việt Nam, Latvia, Thái Lan (2005, 2006, 2011).\r\nĐã từng làm việc tại Bệnh viện Chợ Rẫy hơn 20 năm và hơn 10 năm tham gia Tổ chức thế giới về di dân (IOM) tại Việt Nam và Thái Lan.\r\n";
                if (model.Ten_Bac_Si == "BÁC SĨ MẪU SÁU")
                    model.Gioi_Thieu = $"•\t2017: Tốt nghiệp Thạc sĩ chuyên ngành Da liễu tại Đại học Y Hà Nội\r\nCó hơn 10 năm kinh nghiệm trong lĩnh vực Da liễu và từng tham gia công tác tại trung tâm da liễu 9 năm. Hiện nay, ngoài làm việc tại Phòng khám Mẫu, bác sĩ còn tham gia công táctại Bệnh viện Đại học Y Dược HCM cơ sở 1.\r\nCó kinh nghiệm lâu năm trong việc điều trị bệnh lý da liễu và thẩm mỹ nội khoa. Có chứng chỉ Laser, thẩm mỹ công nghệ cao, thủ thuật da và kỹ thuật tiêm chất làm đầy.\r\n";
                if (model.Ten_Bac_Si == "BÁC SĨ MẪU BẢY")
                    model.Gioi_Thieu = $"•\t1983-1989: Tốt nghiệp Bác sĩ Đa khoa tại Đại học Y Dược Huế.\r\n•\t1990-1992: Bác sĩ khoa Ngoại sản tại Trung tâm Y tế Lộc Ninh.\r\n•\t1992-1994: Tốt nghiệp Bác sĩ CK1 tại Đại học Y Dược TPHCM.\r\n•\t1994-2002: Trưởng khoa Ngoại tại Trung tâm Y tế Quận 7.\r\n•\t2002-2007: Phó Giám Đốc, Phó Bí Thư tại Trung tâm Y tế Quận 7.\r\n•\t2007-8/2020: Giám đốc tại Bệnh viện Quận 7.\r\n•\t2012-2016: Tốt nghiệp Bác sĩ CK2 tại Đại học Y Dược TPHCM.\r\n";
                if (model.Ten_Bac_Si == "BÁC SĨ MẪU TÁM")
                    model.Gioi_Thieu = $"•\t2005: Tốt nghiệp bác sĩ Răng Hàm Mặt tại Đại học Y Dược Huế.\r\n•\t2011: Tốt nghiệp Thạc sĩ chuyên ngành Răng Hàm Mặt tại Đại học Y Dược TPHCM.\r\nBác sĩ thường xuyên tham gia các khóa đào tạo liên tục về nha khoa phục hồi, thẩm mỹ.\r\n";
                // The detail page receives the same object, not a copy, so it sees the text set
                // above.
                await Application.Current.MainPage.Navigation.PushAsync(new DetailDoctorView(model));
            });
            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });
        }
        /// <summary>
        /// This method runs off the main thread. Specialty additions and flag changes happen
        /// directly, while each List_BS addition is sent to the main thread.
        /// </summary>
        private async Task InitList()
        {
            // Ids run from 1 to 12 in display order, and Hinh_Anh holds an image file name.
            List_CK.Add(new List_CHuyen_Khoa { Id = 1, Ten_Chuyen_Khoa = "Nội TQ", Hinh_Anh = "noi_tq.png" });
            List_CK.Add(new List_CHuyen_Khoa { Id = 2, Ten_Chuyen_Khoa = "Cấp cứu", Hinh_Anh = "cap_cuu.png" });
            List_CK.Add(new List_CHuyen_Khoa { Id = 3, Ten_Chuyen_Khoa = "Sản phụ khoa", Hinh_Anh = "san_phu_khoa.png" });
            List_CK.Add(new List_CHuyen_Khoa { Id = 4, Ten_Chuyen_Khoa = "Xét nghiệm", Hinh_Anh = "xet_nghiem.png" });
            List_CK.Add(new List_CHuyen_Khoa { Id = 5, Ten_Chuyen_Khoa = "Ngoại TQ", Hinh_Anh = "ngoai_tq.png" });
            List_CK.Add(new List_CHuyen_Khoa { Id = 6, Ten_Chuyen_Khoa = "Nhi Khoa", Hinh_Anh = "nhi_khoa.png" });
            List_CK.Add(new List_CHuyen_Khoa { Id = 7, Ten_Chuyen_Khoa = "Tai mủi họng", Hinh_Anh = "tai_mui_hong.png" });
            List_CK.Add(new List_CHuyen_Khoa { Id = 8, Ten_Chuyen_Khoa = "Da Liễu", Hinh_Anh = "da_lieu.png" });
            List_CK.Add(new List_CHuyen_Khoa { Id = 9, Ten_Chuyen_Khoa = "Khoa Dược", Hinh_Anh = "khoa_duoc.png" });
            List_CK.Add(new List_CHuyen_Khoa { Id = 10, Ten_Chuyen_Khoa = "Khoa Mắt", Hinh_Anh = "khoa_mat.png" });
            List_CK.Add(new List_CHuyen_Khoa { Id = 11, Ten_Chuyen_Khoa = "Răng Hàm Mặt", Hinh_Anh = "rang_ham_mat.png" });
            List_CK.Add(new List_CHuyen_Khoa { Id = 12, Ten_Chuyen_Khoa = "Chuẩn Đoán Hình Ảnh", Hinh_Anh = "chuan_doan_hinh.png" });

            // A null result skips the doctor loop and the visibility flags, leaving both lists
            // hidden.
            var models = await doctorService.GetData_Info_Doctor_Tables();
            if (models != null)
            {
                foreach (var item in models)
                {
                    // Convert.FromBase64String throws on null or non-Base64 text, which ends
                    // InitList with Load still true.
                    var bytes = Convert.FromBase64String(item.DoctorIMG);
                    // Each addition is awaited on the main thread before the next one, so List_BS
                    // keeps the service's order.
                    await MainThread.InvokeOnMainThreadAsync(() => List_BS.Add(new List_Bac_Si
                    {
                        Ten_Chuyen_Khoa = item.Specialist,
                        Ten_Bac_Si = item.FullName,
                        Vi_Tri = item.Rank,
                        IMG = bytes
                    }));
                }
                // Count > 0 is the deciding test, so both flags turn on only when at least one
                // doctor was added.
                if (List_BS.Count > 0 && List_BS != null)
                {
                    Show_List_BS = true;
                    Show_List_CK = true;
                }
            }
           // This line is reached after a null, empty or full result alike, so the loading
           // indicator hides even when no list is shown.
           Load = false;
           

        }

        public class List_CHuyen_Khoa
        {
            public int Id { get; set; }
            public string Ten_Chuyen_Khoa { get; set; }
            public string Hinh_Anh { get; set; }
        }
        /// <summary>
        /// InitList builds one of these per service record and sets the name, specialty, rank and
        /// decoded image bytes. It leaves Id, IMG_Base64 and Gioi_Thieu unset.
        /// </summary>
        public class List_Bac_Si
        {
            public int Id { get; set; }
            public string Ten_Chuyen_Khoa { get; set; }
            public byte[] IMG{ get;  set; }
            public string IMG_Base64 { get;  set; }
            public string Ten_Bac_Si { get; set; }
            public string Vi_Tri { get; set; }
            public string Gioi_Thieu { get; set; }
        }

    }
}
