/*
 * Shows one X-ray result passed in from XQuangViewModel. InitList copies the item's fields into
 * bound properties and puts Vietnamese labels in front of the doctor, assessment and advice texts.
 * XemLink opens the item's film link with the system launcher, and BackCommand pops the page.
 */
using CommunityToolkit.Mvvm.ComponentModel;
using Microsoft.Maui.ApplicationModel.Communication;
using System;
using System.Windows.Input;
using Application = Microsoft.Maui.Controls.Application;
using Microsoft.Maui.ApplicationModel;

namespace HealthCare.ViewModels.FileUser
{
    public class XQuangDetailViewModel : BaseViewModel
    {
        private string ket_qua_chan_doan;
        private string title;
        private string bacsithuchien;
        private string nhandinh;
        private string loikhuyen;
        public string Ket_Qua_Chan_Doan
        {
            get { return ket_qua_chan_doan; }
            set { SetProperty(ref ket_qua_chan_doan, value); }
        }
        public string Title
        {
            get { return title; }
            set { SetProperty(ref title, value); }
        }
        public string Bac_Si_Thuc_Hien
        {
            get { return bacsithuchien; }
            set { SetProperty(ref bacsithuchien, value); }
        }
        public string Nhan_Dinh
        {
            get { return nhandinh; }
            set { SetProperty(ref nhandinh, value); }
        }
        public string Loi_Khuyen
        {
            get { return loikhuyen; }
            set { SetProperty(ref loikhuyen, value); }
        }
        public ICommand BackCommand { get; set; }
        public ICommand XemLink { get; set; }
        public XQuangDetailViewModel(XQuangViewModel.List_PACS item)
        {
            InitList(item);
            BackCommand = new Command(async () =>
            {
                await Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PopAsync();
            });

            XemLink = new Command(async () =>
            {
                // The link is read from the captured item when the command runs. new Uri throws if
                // the link is null or not an absolute URI.
                await Launcher.OpenAsync(new Uri(item.Link_Xem_Film));
            });
        }
        private void InitList(XQuangViewModel.List_PACS item)
        {
            Ket_Qua_Chan_Doan = item.Ket_Qua_Chan_Doan;
            Title = item.Ten_Dich_Vu;
            // The labels are added even when a value is null, so only the label shows. The
            // List_PACS rows built in XQuangViewModel never set Loi_Khuyen, so the advice line
            // shows only its label.
            Bac_Si_Thuc_Hien = "Bác sĩ thực hiện : " + item.Bac_Si_Thuc_Hien;
            Nhan_Dinh = "Nhận định : " + item.Nhan_Dinh;
            Loi_Khuyen = "Lời khuyên : " + item.Loi_Khuyen;
        }

    }
}
