/*
 * Page that builds its view model from the given medical card details and receipt lists and binds
 * its XAML to it.
 */
using HealthCare.ViewModels.Account;
using Microsoft.Maui.Controls;
using System.Collections.Generic;
using HealthCare.Models;

namespace HealthCare.Views.Account
{
   
    public partial class MedicalCardDetailView : ContentPage
    {
       
        public MedicalCardDetailView( IList<Medical_Card_Detail> data, IList<Medical_Card_Detail_Phieu_Thu> phieuthu )
        {
            InitializeComponent();
            // Set after InitializeComponent, so the XAML elements exist when their bindings
            // resolve against this view model.
            BindingContext = new MedicalCardDetailViewModel(data, phieuthu);
        }
    }
}
