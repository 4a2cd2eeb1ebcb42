/*
 * Loads a visit's conclusion and exposes patient header fields, a doctor signature image and a
 * list of advice and conclusion rows to the view. The constructor queues InitList on the main
 * thread. InitList takes the first entry of the service's history list and requests
 * patient-and-service records by that entry's Patients_VisitID, each returned as a JSON string
 * deserialized into PatientAndServiceKLLK. Header fields come from the first record only, while
 * each record carrying both advice and conclusion text adds one Benh_Ly row. If either service
 * list is null or empty, the same message and flags mark the record as not complete.
 */
using HealthCare.Models;
using HealthCare.Services.HistoryVisit;
using Newtonsoft.Json;
using System.Windows.Input;
using Command = Microsoft.Maui.Controls.Command;

namespace HealthCare.ViewModels.FileUser
{
    public class KetLuanViewModel : BaseViewModel
    {
        #region Constructor
        private HistoryVisitService historyVisitService;
        private string name;
        private string sex;
        private string bday;
        private string visitcode;
        private string level;
        private string fittowork;
        private string note;
        private string ngaykham;
        private string title;
        /// <summary>
        /// Only ever set true, by any bilingual record; nothing in this class sets it back to
        /// false.
        /// </summary>
        private bool song_ngu;
        private bool load;
        private bool data;
        private string khong_data;
        /// <summary>
        /// Overwritten by every record that qualifies, so it ends up matching the last such record.
        /// </summary>
        private bool show_title_eng;
        private string tick;
        private IList<Benh_Ly> list_benh_ly;

        /// <summary>
        /// Decoded signature bytes, or null when the first record has no ImgSign.
        /// </summary>
        public byte[] Chu_Ky_BS { get => chu_ky_bs; set { SetProperty(ref chu_ky_bs, value); } }
        private bool khong_data_visible;
        private byte[] chu_ky_bs;

        public bool Khong_Data_Visible { get => khong_data_visible; set { SetProperty(ref khong_data_visible, value); } }
        public string Name { get => name; set { SetProperty(ref name, value); } }
        public string Sex { get => sex; set { SetProperty(ref sex, value); } }
        public string Birthday { get => bday; set { SetProperty(ref bday, value); } }
        public string Visitcode { get => visitcode; set { SetProperty(ref visitcode, value); } }
        public string Level { get => level; set { SetProperty(ref level, value); } }
        public string Fittowork { get => fittowork; set { SetProperty(ref fittowork, value); } }
        public string Note { get => note; set { SetProperty(ref note, value); } }
        public string Ngaykham { get => ngaykham; set { SetProperty(ref ngaykham, value); } }
        public string Title { get => title; set { SetProperty(ref title, value); } }
        public bool Song_Ngu { get => song_ngu; set { SetProperty(ref song_ngu, value); } }
        public bool Load { get => load; set { SetProperty(ref load, value); } }
        public bool Data { get => data; set { SetProperty(ref data, value); } }
        public string Khong_Data { get => khong_data; set { SetProperty(ref khong_data, value); } }
        public bool Show_Title_Eng { get => show_title_eng; set { SetProperty(ref show_title_eng, value); } }
        public string Tick { get => tick; set { SetProperty(ref tick, value); } }
        public IList<Benh_Ly> List_Benh_Ly { get => list_benh_ly; set { SetProperty(ref list_benh_ly, value); } }
        #endregion
        #region Command
        public ICommand BackCommand { get; set; }
        #endregion

        public KetLuanViewModel()
        {
            MainThread.BeginInvokeOnMainThread(async () =>
            {
                await InitList();
            });
            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });
        }

        #region Method

        /*Khởi tạo dữ liệu*/
        private async Task InitList()
        {
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                return;
            }
            Load = true;    
            Data = false;
            Khong_Data = "";
            historyVisitService = new HistoryVisitService();
            // Only element 0 of this list is used; it supplies the visit id for the next call.
            var lst_patient_kllk = await historyVisitService.Get_List_History_Visit();
            if (lst_patient_kllk != null && lst_patient_kllk.Count > 0 )
            {
                var lst = await historyVisitService.GetPatientAndServiceKLLK(lst_patient_kllk[0].Patients_VisitID);
                if (lst != null && lst.Count > 0)
                {
                    // Header fields come from the first record only, each text prefixed with " :
                    // ", e.g. a FullName of "A" becomes " : A".
                    var obj = JsonConvert.DeserializeObject<PatientAndServiceKLLK>(lst[0]);
                        // The first 23 characters of ImgSign are dropped before base64 decoding. A
                        // string shorter than that, or invalid base64 after it, throws, and
                        // nothing here catches the exception.
                        Chu_Ky_BS = !string.IsNullOrEmpty(obj.ImgSign) ?  Convert.FromBase64String(obj.ImgSign.Substring(23)): null;
                        Name = " : " + obj.FullName;
                        Sex = " : " + obj.Gender;
                        Birthday = " : " + obj.Birthday;
                        Visitcode = " : " + obj.VisitCode;
                        Level = " : " + obj.HealthyType;                      
                        Ngaykham = " : " + obj.DateClosing;                       
                        // Tick names an image file only when SumStatus is exactly the string "20";
                        // any other value gives an empty string.
                        Tick = obj.SumStatus == "20" ? "tick.png" : "";
                        Note = " : " + obj.DoctorComent;
                        var lst_new = new List<Benh_Ly>();
                        // All records are visited, including the first, which is deserialized a
                        // second time.
                        foreach (var item in lst)
                        {
                            var obj_kllk = JsonConvert.DeserializeObject<PatientAndServiceKLLK>(item);
                            // Records missing either text are skipped, so List_Benh_Ly can be
                            // empty while Data is still set true.
                            if (!string.IsNullOrEmpty(obj_kllk.AdvicePlus) && !string.IsNullOrEmpty(obj_kllk.ConcludePlus))
                            {
                            Show_Title_Eng = obj_kllk.Bilingual == "true";
                                var adv = "";
                                var conc = "";

                                // Bilingual must be exactly the string "true" to get the
                                // two-language labels. In both forms each "<br>" becomes a space,
                                // e.g. "a<br>b" gives "a b".
                                if (obj_kllk.Bilingual == "true")
                                {
                                    Song_Ngu = true;
                                    adv = "Lời khuyên (Advice) : " + obj_kllk.AdvicePlus.Replace("<br>", " ");
                                    conc = "Kết luận (Conclusion) : " + obj_kllk.ConcludePlus.Replace("<br>", " ");
                                }
                                else
                                {
                                    adv = "Lời khuyên : " + obj_kllk.AdvicePlus.Replace("<br>", " ");
                                    conc = "Kết luận : " + obj_kllk.ConcludePlus.Replace("<br>", " ");
                                }
                                lst_new.Add(new Benh_Ly { AdvicePlus = adv, ConcludePlus = conc, Name = obj_kllk.Name });
                            }
                        }
                        List_Benh_Ly = lst_new;
                        Khong_Data_Visible = false;
                        Load = false;
                        Data = true;

                }
                else
                {
                    // The visit list had an entry but no records came back for its visit id.
                    Khong_Data_Visible = true;
                    Khong_Data = "Hồ Sơ Bệnh Án Chưa Hoàn Tất !";
                    Load = false;
                    Data = false;
                }
            }
            else
            {
                // The history list itself was null or empty, so no record request is made.
                Khong_Data_Visible = true;
                Khong_Data = "Hồ Sơ Bệnh Án Chưa Hoàn Tất !";
                Load = false;
                Data = false;
            }
        }    
        #endregion
        /// <summary>
        /// One conclusion row: the record's Name plus the labelled conclusion and advice texts.
        /// </summary>
        public class Benh_Ly
        {
            public string Name { get; set; }
            public string ConcludePlus { get; set; }
            public string AdvicePlus { get; set; }
        }
    }
}
