/*
 * Backs a form for adding a relative's record. The bound properties hold the name, the day, month
 * and year of birth, the phone, a note and a gender choice. The Them command first checks for
 * internet access and then requires the name and all three date parts. It builds an
 * Info_Nguoi_Than from these values, passes it to BookService.Save_Info_Family and shows a success
 * alert. BackCommand pops the current page. The phone and note are not checked, so they may be
 * saved empty or null.
 */
using HealthCare.Models;
using HealthCare.Services.Book;
using Newtonsoft.Json;
using System;
using System.Windows.Input;
using CommunityToolkit.Maui.Alerts;
using Microsoft.Maui.Networking;
using Application = Microsoft.Maui.Controls.Application;

namespace HealthCare.ViewModels.Book
{
    public class BookAddInfoViewModel : BaseViewModel
    {
        private string ho_ten;
        private string ngay;
        private string thang;
        private string nam;
        private string sdt;
        private string ghichu;
        private string groupName;
        private object selection;
        public string Ho_Ten
        {
            get { return ho_ten; }
            set { SetProperty(ref ho_ten, value); }
        }
        public string Ngay
        {
            get { return ngay; }
            set { SetProperty(ref ngay, value); }
        }
        public string Thang
        {
            get { return thang; }
            set { SetProperty(ref thang, value); }
        }
        public string Nam
        {
            get { return nam; }
            set { SetProperty(ref nam, value); }
        }
        public string SDT
        {
            get { return sdt; }
            set { SetProperty(ref sdt, value); }
        }
        public string GhiChu
        {
            get { return ghichu; }
            set { SetProperty(ref ghichu, value); }
        }
        public string GroupName
        {
            get { return groupName; }
            set { SetProperty(ref groupName, value); }
        }
        public object Selection
        {
            get { return selection; }
            set { SetProperty(ref selection, value); }
        }
        public ICommand Them { get; private set; }
        public ICommand BackCommand { get; set; }
        BookService bookService = new BookService();
        public BookAddInfoViewModel()
        {
            GroupName = "gender";
            Selection = "Nam";
            Them = new Command(async () =>
            {
                // Without internet only a snackbar appears, and nothing is validated or saved.
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                {
                    // Connection to internet is not available
                    await Microsoft.Maui.Controls.Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK", null, null, default);
                }
                else
                {
                    // Each failed check shows an alert and returns early. The name is checked
                    // before the date parts, and no save is attempted until both checks pass.
                    if (string.IsNullOrEmpty(Ho_Ten))
                    {
                        await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập họ tên người thân", "Ok");
                        return;
                    }
                    if (string.IsNullOrEmpty(Ngay) || string.IsNullOrEmpty(Thang) || string.IsNullOrEmpty(Nam))
                    {
                        await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập thông tin ngày tháng năm sinh", "Ok");
                        return;
                    }

                    // A new BookService is created for every save, replacing the instance built by
                    // the field initializer.
                    bookService = new BookService();
                    var saveItem = new Info_Nguoi_Than();
                    saveItem.phone = SDT;
                    saveItem.fullName = Ho_Ten;
                    saveItem.note = GhiChu;
                    // The date parts are joined as typed, without parsing. Day 5, month 7 and year
                    // 1990 give "5-7-1990", and out-of-range values are not rejected.
                    saveItem.birthday = Ngay + "-" + Thang + "-" + Nam;
                    saveItem.gender = Selection.ToString();
                    await bookService.Save_Info_Family(saveItem);
                    // The success alert shows once the save call returns without throwing. Any
                    // result from that call is not inspected, and the form fields are not cleared.
                    await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Thêm thành công", "Ok");
                }
            });

            BackCommand = new Command(async () =>
            {
                await Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PopAsync();
            });
        }
    }
}
