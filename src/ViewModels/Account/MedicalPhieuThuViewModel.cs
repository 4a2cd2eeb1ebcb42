/*
 * Holds the receipt lines of one bill, already filtered by the caller, for display, and goes back
 * one page on BackCommand.
 */
using System;
using System.Collections.Generic;
using System.Windows.Input;
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.Views.Account;
using Microsoft.Maui.Controls;
using Microsoft.Maui.Networking;
using Newtonsoft.Json;

namespace HealthCare.ViewModels.Account
{
    internal class MedicalPhieuThuViewModel : BaseViewModel
    {
        public IList<Medical_Card_Detail_Phieu_Thu> listdetailmedical_phieuthu;
        public IList<Medical_Card_Detail_Phieu_Thu> ListDataMedical_PhieuThu
        {
            get
            {
                return listdetailmedical_phieuthu;
            }
            set
            {
                SetProperty(ref listdetailmedical_phieuthu, value);
            }
        }
        public ICommand BackCommand { get; private set; }

        public MedicalPhieuThuViewModel(List<Medical_Card_Detail_Phieu_Thu> data)
        {
            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });

            // The list is shown as given; no fetching or filtering happens here.
            ListDataMedical_PhieuThu = data;
        }
    }
}
