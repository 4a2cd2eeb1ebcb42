/*
 * Backs a page that shows a name and a description given by whoever opens it, with a back command
 * that pops the current page off the main page's navigation stack.
 */
using Microsoft.Maui.Networking;
using System.Windows.Input;
using CommunityToolkit.Maui.Alerts;
using CommunityToolkit.Maui.Core;
using Microsoft.Maui.Controls;

namespace HealthCare.ViewModels.MedicalSpecialist
{
    public class MedicalSpecialistViewModel : BaseViewModel
    {
        #region property
        private string title;
        public string Title
        {
            get => title;
            set
            {
                SetProperty(ref title, value);
            }
        }

        private string noidung;
        public string Noidung
        {
            get => noidung;
            set
            {
                SetProperty(ref noidung, value);
            }
        }

        #endregion

        #region command
        public ICommand BackCommand { get; set; }

        #endregion

        /// <summary>
        /// Both values are copied once here and nothing else in the class changes them, so showing
        /// another entry takes a new instance.
        /// </summary>
        public MedicalSpecialistViewModel(string name, string description)
        {
            BackCommand = new Command(async () => {
                await Application.Current.MainPage.Navigation.PopAsync();
            });
            Title = name;
            Noidung = description;
        }

    }
}
