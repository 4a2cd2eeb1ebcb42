/*
 * Loads the items of the "LS" group from HistoryVisitService and turns each one into a LamSangView
 * row with a numbered title, cleaned conclusion text, a status line, a type line and a color. The
 * constructor only wires BackCommand and does not start the load. InitList is public and must be
 * called from outside, and until then lamSangViews is null and both flags are false.
 */
using HealthCare.Models;
using HealthCare.Services.HistoryVisit;
using Newtonsoft.Json;
using System.Windows.Input;
using Command = Microsoft.Maui.Controls.Command;

namespace HealthCare.ViewModels.FileUser
{
    public class LamSangViewModel : BaseViewModel
    {
        #region Constructor
        private HistoryVisitService historyVisitService;
        private IList<LamSangView> lamSangs;
        private bool load;
        private bool data;

        public IList<LamSangView> lamSangViews { get => lamSangs; set { SetProperty(ref lamSangs, value); } }
        #endregion
        #region Command
        public ICommand BackCommand { get; set; }
        public bool Load { get => load; set { SetProperty(ref load, value); } }
        public bool Data { get => data; set { SetProperty(ref data, value); } }
        #endregion
        public LamSangViewModel()
        {
           
            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });
        }
        #region Method

        /*Khởi tạo dữ liệu*/
        public async Task InitList()
        {
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                return;
            }


            historyVisitService = new HistoryVisitService();
            // The bound list is replaced by an empty one before the call, so rows from an earlier
            // load are dropped even if this one returns nothing.
            lamSangViews = new List<LamSangView>();
            var list_data = new List<LamSangView>();
            Load = true;
            Data = false;
            var lst = await historyVisitService.GetItems_History_Visit_By_Group_Code_Async("LS");
            // On an empty result Data stays false and the loading state ends with no list.
            if (lst != null && lst.Count > 0)
            {
                // Rows are numbered from 1 in service order, e.g. the second item's title is "2 .
                // " followed by its ServicesName.
                var i = 1;

                foreach (var item in lst)
                {

                    // Normal must be exactly "true" or "false". Any other value, including null,
                    // leaves bthuong empty, so Ket_Luan is just the label.
                    var bthuong = "";
                    var conclu = item.ConcludePlus;
                    if (item.Normal == "true")
                        bthuong = " Trong giới hạn Bình Thường ";
                    else if (item.Normal == "false")
                        bthuong = "Bất Thường";

                    // A null ConcludePlus is kept as null. Only the first <...> pair is cut out, and
                    // only when '<' is not at index 0, so "<b>x" stays unchanged. Example:
                    // "a<br>b" gives "a b".
                    var index_open = item.ConcludePlus?.IndexOf('<') ?? -1;
                    var index_close = item.ConcludePlus?.IndexOf('>') ?? -1;
                    if (index_open > 0 && index_close > 0)
                    {
                        conclu = item.ConcludePlus.Substring(0, index_open) + " " + item.ConcludePlus.Substring(index_close + 1);
                    }    
                    // Mau_Bat_Thuong takes one color string when Normal is "true" and "#f97e17"
                    // for every other value, null included.
                    list_data.Add(new LamSangView { Bs_Thuc_Hien = " " + item.Doctor_PerformedID, Ghi_Nhan = conclu, Ket_Luan = "Kết luận : " + bthuong, Phan_Loai = "Phân loại : " + item.Healthy_Type, Ten_Muc_Kham = i + " . " + item.ServicesName, Mau_Bat_Thuong = item.Normal == "true" ? "#FFFFF" : "#f97e17" });
                    i += 1;
                }
                lamSangViews = list_data;
                Data = true;
            }
            // Load is cleared on both paths, so the loading state always ends once the call
            // returns.
            Load = false;
        }
        #endregion
        /// <summary>
        /// Row shown for one item. Every text except Ghi_Nhan carries a fixed label or prefix added
        /// in InitList.
        /// </summary>
        public class LamSangView
        {
            public string Ten_Muc_Kham { get; set; }
            public string Ghi_Nhan { get; set; }
            public string Ket_Luan { get; set; }
            public string Phan_Loai { get; set; }
            public string Bs_Thuc_Hien { get; set; }
            public string Mau_Bat_Thuong { get; set; }
        }
    }
}
