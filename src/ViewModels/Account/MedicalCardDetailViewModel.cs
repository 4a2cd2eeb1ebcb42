/*
 * Shows the bill rows of one medical card and opens the receipt lines of a tapped bill. The
 * constructor publishes the bill rows. It keeps the full list of receipt lines only inside the
 * PhieuThuCommand closure, which filters it by the tapped row's SoPhieu and pushes
 * MedicalPhieuThuView with the matches.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Input;
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.Views.Account;
using Microsoft.Maui.Controls;
using Microsoft.Maui.Networking;
using Newtonsoft.Json;

namespace HealthCare.ViewModels.Account
{
    public class MedicalCardDetailViewModel : BaseViewModel
    {
        public IList<Medical_Card_Detail> listdetailmedical_detail;
        public IList<Medical_Card_Detail> ListDataMedical_Detail
        {
            get
            {
                return listdetailmedical_detail;
            }
            set
            {
                SetProperty(ref listdetailmedical_detail, value);
            }
        }
        public ICommand BackCommand { get; private set; }
        public ICommand PhieuThuCommand { get; private set; }

        MedicalCardService MedicalCardService = new MedicalCardService();

        public MedicalCardDetailViewModel(IList<Medical_Card_Detail> data, IList<Medical_Card_Detail_Phieu_Thu> data_phieuthu)
        {
            ListDataMedical_Detail = data;

            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });

            // A parameter that is not a Medical_Card_Detail does nothing; a bill with no matching
            // lines still opens the page, with an empty list.
            PhieuThuCommand = new Command(async (e) =>
            {
                Medical_Card_Detail item = e as Medical_Card_Detail;
                MedicalCardService = new MedicalCardService();

                if (item != null)
                {
                    List<Medical_Card_Detail_Phieu_Thu> items = data_phieuthu.Where(r => r.SoPhieu == item.SoPhieu).ToList();
                    if (items != null)
                    {
                        await Application.Current.MainPage.Navigation.PushAsync(new MedicalPhieuThuView(items));
                    }

                }

            });
        }

    }
}
