/*
 * Provides a fixed list of hotline entries, each a label with a phone number, and a command that
 * dials the tapped entry. Init builds the list in memory with no network access, and the back
 * command returns to the root page.
 */
using HealthCare.Services.HistoryVisit;
using HealthCare.ViewModels;
using System.Windows.Input;

namespace HealthCare.ViewModels.Hotline
{
    public class HotlineViewModel : BaseViewModel
    {
        IList<Hotline_Info> list_hotline;
        public IList<Hotline_Info> List_Hotline
        {
            get => list_hotline;
            set
            {
                SetProperty(ref list_hotline, value);
            }
        }
        public HotlineViewModel()
        {
            Init();
            BackCommand = new Command(async () =>
            {
                // Goes straight back to the root page, dropping every page pushed above this one.
                await Application.Current!.MainPage!.Navigation.PopToRootAsync();
            });


            CallCommand = new Command((e) =>
            {
                // The command parameter is cast to Hotline_Info, normally the bound item of the
                // tapped row. Dialing happens only when the entry has a number and the device
                // reports that it supports a phone dialer.
                var item = e as Hotline_Info;
                if (!string.IsNullOrEmpty(item.Phone) && Microsoft.Maui.ApplicationModel.Communication.PhoneDialer.Default.IsSupported)
                    Microsoft.Maui.ApplicationModel.Communication.PhoneDialer.Open(item.Phone);
            });

        }
        public void Init()
        {
            // Entries are collected in a separate list and assigned to List_Hotline in one step
            // once all of them are added.
            List_Hotline = new List<Hotline_Info>();
            var items = new List<Hotline_Info>();
            items.Add(new Hotline_Info { Name = "Đặt lịch khám", Phone = "0900 000 001" });
            items.Add(new Hotline_Info { Name = "Gói khám, khuyến mãi", Phone = "0900 000 001" });
            items.Add(new Hotline_Info { Name = "Tư vấn khám doanh nghiệp", Phone = "0900 000 002" });
            items.Add(new Hotline_Info { Name = "Tư vấn trả kết quả", Phone = "0900 000 003" });
            items.Add(new Hotline_Info { Name = "Tư vấn thuốc", Phone = "0900 000 004" });
            items.Add(new Hotline_Info { Name = "Tư vấn BHTM", Phone = "0900 000 005" });
            // The order of these calls is the display order, and several entries share the same
            // number.
            items.Add(new Hotline_Info { Name = "Các vấn đề khác", Phone = "1900 0000" });

            List_Hotline = items;
        }
        public class Hotline_Info
        {
            public string Name { get; set; }
            public string Phone { get; set; }
        }

        public ICommand BackCommand { get; private set; }
        public ICommand CallCommand { get; private set; }
    }

}
