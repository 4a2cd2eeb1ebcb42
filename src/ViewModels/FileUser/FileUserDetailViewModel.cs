/*
 * Loads one visit's detail and exposes it as either a list of result groups or a list of decoded
 * images, plus boolean flags the view binds to for its loading, data and empty states. The
 * constructor queues InitList on the main thread and wires the navigation commands. InitList
 * awaits Get_Data_History_Visit_Detail on a new HistoryVisitService, then branches on whether url
 * and header are both empty. With both empty, it builds one Group_Data per recognized group code,
 * and DetailCommand later maps a tapped group's code to its page. Otherwise it reads image items
 * from the same service and decodes each base64 payload into bytes.
 */
using HealthCare.Models;
using HealthCare.Services.HistoryVisit;
using HealthCare.Views.FileUser;
using System.Windows.Input;
using Command = Microsoft.Maui.Controls.Command;

namespace HealthCare.ViewModels.FileUser
{
    public class FileUserDetailViewModel : BaseViewModel
    {
        #region Constructor
        /// <summary>
        /// Created anew in InitList, so it stays null if the network check returns early.
        /// </summary>
        HistoryVisitService historyVisitService;
        private string title;
        /// <summary>
        /// In the group branch with data, the fixed KLLK entry with ID 1 is always the first
        /// element.
        /// </summary>
        private IList<Group_Data> groups;
        private IList<byte[]> list_img;
        /// <summary>
        /// Set true by either branch when its source returns items, and reset to false only at the
        /// start of InitList.
        /// </summary>
        private bool danhsach;
        private bool load;
        private bool load_data;
        /// <summary>
        /// Set true when the chosen source returns null or no items; Load_Data is then also true
        /// and Load false.
        /// </summary>
        private bool khongdata;
        private bool data_item;
        private bool data_img;

        public string Title { get => title; set { SetProperty(ref title, value); } }

        public IList<Group_Data> Group_Data_List { get => groups; set { SetProperty(ref groups, value); } }
        public IList<byte[]> List_IMG { get => list_img; set { SetProperty(ref list_img, value); } }

        public bool Danhsach { get => danhsach; set { SetProperty(ref danhsach, value); } }

        public bool Load { get => load; set { SetProperty(ref load, value); } }
        public bool Load_Data { get => load_data; set { SetProperty(ref load_data, value); } }
        public bool KhongData { get => khongdata; set { SetProperty(ref khongdata, value); } }

        public bool Data_Item { get => data_item; set { SetProperty(ref data_item, value); } }
        public bool Data_IMG { get => data_img; set { SetProperty(ref data_img, value); } }
        #endregion

        #region Command

        public ICommand TapBackCommand { get; private set; }
        /// <summary>
        /// The parameter is the tapped Group_Data. The checks are separate ifs, but the codes
        /// differ from each other, so at most one page is pushed. A code matching none of them
        /// pushes nothing, a null or empty code pushes LamSangView, and only the LAB page receives
        /// visit_code.
        /// </summary>
        public ICommand DetailCommand { get; private set; }
        /// <summary>
        /// Pops the page just as TapBackCommand does; unlike that one, it has a public setter.
        /// </summary>
        public ICommand BackCommand { get; set; }
        #endregion
        /// <summary>
        /// The load is queued on the UI thread and is not awaited, so the page can appear before
        /// the bound flags and lists are set.
        /// </summary>
        public FileUserDetailViewModel(string visit_code,string id_visit ,string url,string header)
        {
            MainThread.BeginInvokeOnMainThread(async () =>
            {
                await InitList(visit_code, id_visit, url, header);
            });
            TapBackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });

            DetailCommand = new Command<object>(async e =>
            {
                var item = e as Group_Data;

                if (string.IsNullOrEmpty(item.Group_Code))
                    await Application.Current.MainPage.Navigation.PushAsync(new LamSangView());

                if (item.Group_Code == "SA-NS")
                    await Application.Current.MainPage.Navigation.PushAsync(new SieuAmView());

                if (item.Group_Code == "DT-KX-TL")
                    await Application.Current.MainPage.Navigation.PushAsync(new DienTimView());

                if (item.Group_Code == "XRAY-PACS")
                    await Application.Current.MainPage.Navigation.PushAsync(new XQuangView());

                if (item.Group_Code == "LAB")
                    await Application.Current.MainPage.Navigation.PushAsync(new XetNghiemView(visit_code));


                if (item.Group_Code == "KLLK")
                    await Application.Current.MainPage.Navigation.PushAsync(new KetLuanView());
            });
            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });
        }
        #region Method

        /*Khởi tạo dữ liệu*/
        private async Task InitList(string visit_code, string id_visit, string url, string header)
        {
            // Without internet, a snackbar is shown and the method returns before Title or any
            // list is set, so both lists stay null and every flag keeps its default false.
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                return;
            }
            Title = visit_code;
            // Fresh list instances each run, so a repeated load never appends to earlier results.
            Group_Data_List = new List<Group_Data>();
            List_IMG = new List<byte[]>();

            historyVisitService = new HistoryVisitService();
           
            // Every state flag is reset first, so only Load is true while the service calls run.
            Load = true;
            Load_Data = false;
            KhongData = false;
            Danhsach = false;
            Data_Item = false;
            Data_IMG = false;
            // The return value is not used; the branch below then queries the same service
            // instance through calls that take no visit arguments.
            await historyVisitService.Get_Data_History_Visit_Detail(visit_code, id_visit, url, header);

            // The branch depends only on url and header: if either one is non-empty, the image
            // branch is taken even when the group list would have data.
            if (string.IsNullOrEmpty(url) && string.IsNullOrEmpty(header))
            {
                var lst = await historyVisitService.Get_List_History_Visit();

                if (lst != null && lst.Count > 0)
                {
                    Danhsach = true;
                    Data_Item = true;
                    // IDs continue after the fixed KLLK entry, so the first added group gets 2,
                    // the next 3, and so on.
                    var i = 2;
                    Group_Data_List.Add(new Group_Data { ID = 1, Group_Code = "KLLK", Group_Name = "Kết Luận" });
                    foreach (var item in lst)
                    {
                        // Only the first item with a given code adds a group. For example, codes
                        // LAB, LAB, SA-NS give KLLK(1), LAB(2), SA-NS(3). A KLLK code in the data
                        // is always skipped here because the fixed entry already holds it.
                        if (Group_Data_List.FirstOrDefault(r => r.Group_Code == item.GroupViewCode) == null)
                        {
                            var group_name = "";
                            // A null or empty code gets a name. Any code not in this chain leaves
                            // group_name empty and is skipped below without advancing i.
                            if (string.IsNullOrEmpty(item.GroupViewCode))
                                group_name = "Lâm Sàng";
                            else if (item.GroupViewCode == "SA-NS")
                                group_name = "Siêu Âm";
                            else if (item.GroupViewCode == "LAB")
                                group_name = "Xét Nghiệm";
                            else if (item.GroupViewCode == "DT-KX-TL")
                                group_name = "Điện Tim";
                            else if (item.GroupViewCode == "XRAY-PACS")
                                group_name = "X-Quang";
                            if (!string.IsNullOrEmpty(group_name))
                            {
                                Group_Data_List.Add(new Group_Data { ID = i, Group_Code = item.GroupViewCode, Group_Name = group_name });
                                i += 1;
                            }
                        }
                    }
                    // Groups were added into the existing list object; assigning a new list
                    // instance hands the bound property a new value that holds all the added
                    // groups.
                    Group_Data_List = new List<Group_Data>(Group_Data_List);
                    Load = false;
                    Load_Data = true;
                }
                else
                {
                    KhongData = true;
                    Load_Data = true;
                    Load = false;
                }
            }
            else
            {
                // Image branch: every non-empty Content becomes one byte array. Empty contents are
                // skipped, so List_IMG can end up shorter than lst_img.
                var lst_img = await historyVisitService.GetItems_IMG_History_Visit_Async();
                if (lst_img != null && lst_img.Count > 0)
                {
                    var lst = new List<byte[]>();
                    Danhsach = true;
                    Data_IMG = true;
                    foreach (var item in lst_img)
                    {
                        if (!string.IsNullOrEmpty(item.Content))
                        {
                            // Only the text after the first comma is decoded, e.g. "head,body"
                            // passes "body". With no comma, IndexOf gives -1 and the whole string
                            // is decoded.
                            var index = item.Content.IndexOf(",");
                            var con = item.Content.Substring(index + 1);
                            // Throws FormatException if the rest is not valid base64; nothing
                            // catches it, so it ends the load.
                            lst.Add(Convert.FromBase64String(con));
                        }
                    }
                    // The whole list is assigned at once, after all items have been decoded.
                    List_IMG = lst;
                    Load = false;
                    Load_Data = true;
                }
                else
                {
                    KhongData = true;
                    Load_Data = true;
                    Load = false;
                }
            }
        }    

        #endregion
        /// <summary>
        /// One row of the group list. ID is its display number, Group_Name its label, and
        /// Group_Code chooses the page pushed by DetailCommand.
        /// </summary>
        public class Group_Data
        {
            public int ID { get; set; }
            public string Group_Code { get; set; }
            public string Group_Name { get; set; }
        }
    }
}
