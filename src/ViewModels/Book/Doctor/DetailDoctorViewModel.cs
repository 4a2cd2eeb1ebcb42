/*
 * Holds the data behind a doctor's detail page. The constructor receives one
 * ListDoctorViewModel.List_Bac_Si record and copies its image, specialty, name, position and
 * introduction into bindable properties. It fills the review and related-article lists with fixed
 * sample rows. Its two commands either open the booking page with the same record or return to the
 * previous page. Every property setter goes through SetProperty, so bound views are told of
 * changes.
 */
using CommunityToolkit.Mvvm.ComponentModel;
using Google.Apis.Auth.OAuth2.Requests;
using HealthCare.Views.Book.Doctor;
using Microsoft.Maui.Controls;
using System;
using System.Collections.Generic;
using System.Windows.Input;

namespace HealthCare.ViewModels.Book.Doctor
{
    public class DetailDoctorViewModel : BaseViewModel
    {
        /// <summary>
        /// Plain List&lt;T&gt; backing fields, not observable collections, so a later Add does not
        /// refresh a bound view; assigning a new list through the public property does.
        /// </summary>
        private List<KH_Danh_Gia> _list_Danh_Gia;
        private List<Bai_Viet_Lien_Quan> _list_Bai_Viet_Lien_Quan;
        public List<KH_Danh_Gia> List_Danh_Gia
        {
            get => _list_Danh_Gia;
            set => SetProperty(ref _list_Danh_Gia, value);
        }
        public List<Bai_Viet_Lien_Quan> List_Bai_Viet_Lien_Quan
        {
            get => _list_Bai_Viet_Lien_Quan;
            set => SetProperty(ref _list_Bai_Viet_Lien_Quan, value);
        }
        private string tenchuyenkhoa;
        private byte[] hinhanh;
        private string tenbacsi;
        private string vitri;
        private string gioithieu;
        public string Ten_Chuyen_Khoa
        {
            get { return tenchuyenkhoa; }
            set
            {
                SetProperty(ref tenchuyenkhoa, value);
            }
        }
        /// <summary>
        /// SetProperty compares byte arrays by reference, so assigning the same array instance
        /// after editing its bytes raises no change notification.
        /// </summary>
        public byte[] Hinh_Anh
        {
            get { return hinhanh; }
            set
            {
                SetProperty(ref hinhanh, value);
            }
        }
        public string Ten_Bac_Si
        {
            get { return tenbacsi; }
            set
            {
                SetProperty(ref tenbacsi, value);
            }
        }
        public string Vi_Tri
        {
            get { return vitri; }
            set
            {
                SetProperty(ref vitri, value);
            }
        }
        public string Gioi_Thieu
        {
            get { return gioithieu; }
            set
            {
                SetProperty(ref gioithieu, value);
            }
        }

        /// <summary>
        /// Only the constructor sets this command, while BackCommand's setter is public and can be
        /// replaced from outside.
        /// </summary>
        public ICommand BookDoctorCommand { get; private set; }
        public ICommand BackCommand  { get; set; }
        /// <summary>
        /// The data record is not null-checked, so a null argument fails inside InitList when the
        /// first field is read.
        /// </summary>
        public DetailDoctorViewModel(ListDoctorViewModel.List_Bac_Si data)
        {
            _list_Danh_Gia = new List<KH_Danh_Gia>();
            _list_Bai_Viet_Lien_Quan = new List<Bai_Viet_Lien_Quan>();
           
            // Both lists must already exist here, because InitList adds straight to the backing
            // fields.
            InitList(data);
            // The lambda captures data, so the booking page receives the same record this page was
            // built from.
            BookDoctorCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PushAsync(new BookDoctorView(data));
            });
            // Both commands use the navigation stack of Application.Current.MainPage, so that page
            // must support push and pop navigation.
            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });
        }

        /// <summary>
        /// Fills the two lists and then copies the five profile fields from data. Each profile
        /// field goes through its property setter, so listeners are notified. The lists are filled
        /// through their fields, so no notification is raised for them.
        /// </summary>
        private void InitList(ListDoctorViewModel.List_Bac_Si data)
        {
            // These reviews and articles are the same for every doctor. Only the profile fields
            // set at the end come from data.
            _list_Danh_Gia.Add(new KH_Danh_Gia { Id = 1, Ten_KH = "Mai Pham", Hinh_Anh = "man.png", So_Lan_Danh_Gia = "1 đánh giá", So_Sao = "5", Thoi_Gian = "một tháng trước", Noi_Dung = "Tôi biết đến phòng khám từ lần khám sức khỏe do công ty tổ chức . PK rất chu đáo , tận tình. Hai chuyên khoa Phụ khoa và Tai mũi họng là 2 khoa tôi đến khám tự túc sau này do chuyên môn của Bác sĩ rất tốt." });
            _list_Danh_Gia.Add(new KH_Danh_Gia { Id = 2, Ten_KH = "Mai Pham", Hinh_Anh = "man.png", So_Lan_Danh_Gia = "1 đánh giá", So_Sao = "5", Thoi_Gian = "một tháng trước", Noi_Dung = "Tôi biết đến phòng khám từ lần khám sức khỏe do công ty tổ chức . PK rất chu đáo , tận tình. Hai chuyên khoa Phụ khoa và Tai mũi họng là 2 khoa tôi đến khám tự túc sau này do chuyên môn của Bác sĩ rất tốt." });
            _list_Danh_Gia.Add(new KH_Danh_Gia { Id = 3, Ten_KH = "Mai Pham", Hinh_Anh = "man.png", So_Lan_Danh_Gia = "1 đánh giá", So_Sao = "5", Thoi_Gian = "một tháng trước", Noi_Dung = "Tôi biết đến phòng khám từ lần khám sức khỏe do công ty tổ chức . PK rất chu đáo , tận tình. Hai chuyên khoa Phụ khoa và Tai mũi họng là 2 khoa tôi đến khám tự túc sau này do chuyên môn của Bác sĩ rất tốt." });
            _list_Bai_Viet_Lien_Quan.Add(new Bai_Viet_Lien_Quan { Id = 1, Bac_Si = "BS. CKI Trần Văn Bình", Hinh_Anh = "man.png", Tieu_De = "Điều cần biết về ung thư cổ tử cung", Thoi_Gian = "22/2/2022" });
            _list_Bai_Viet_Lien_Quan.Add(new Bai_Viet_Lien_Quan { Id = 2, Bac_Si = "BS. CKI Trần Văn Bình", Hinh_Anh = "man.png", Tieu_De = "Điều cần biết về ung thư cổ tử cung", Thoi_Gian = "22/2/2022" });
            // IMG is taken as raw bytes, the same array instance, not a file name like the images
            // in the list rows.
            Hinh_Anh = data.IMG;
            Ten_Chuyen_Khoa= data.Ten_Chuyen_Khoa;
            Ten_Bac_Si = data.Ten_Bac_Si;
            Vi_Tri = data.Vi_Tri;
            Gioi_Thieu = data.Gioi_Thieu;
        }
        /// <summary>
        /// One review row for display. So_Sao and So_Lan_Danh_Gia are text, not numbers, so a view
        /// shows them as written. The class raises no change events, so edits after display are not
        /// shown.
        /// </summary>
        public class KH_Danh_Gia
        {
            public int Id { get; set; }
            public string Ten_KH { get; set; }
            public string Hinh_Anh { get; set; }
            public string So_Lan_Danh_Gia { get; set; }
            public string So_Sao { get; set; }
            public string Thoi_Gian { get; set; }
            public string Noi_Dung { get; set; }
        }
        /// <summary>
        /// One related-article row. Thoi_Gian is kept as display text rather than a date, so it is
        /// neither parsed nor sorted.
        /// </summary>
        public class Bai_Viet_Lien_Quan
        {
            public int Id { get; set; }
            public string Tieu_De { get; set; }
            public string Hinh_Anh { get; set; }
            public string Thoi_Gian { get; set; }
            public string Bac_Si { get; set; }
        }
    }
}
