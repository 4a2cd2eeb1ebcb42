/*
 * Backs the main page's patient profile and health-history form. The constructor starts Init on a
 * background task. Init first loads patient info from the account service to fill name, birth
 * date, patient code, ID card, phone, address and avatar. It then loads the health history from
 * the main service, which overwrites name, birth date, ID card and phone and sets the allergy
 * text, history text and five condition flags. The history ID is kept privately and sent back with
 * the edited fields when Cap_Nhat runs UpdatePatient_HealthHistory, whose reply message is shown
 * in an alert.
 */
using CommunityToolkit.Mvvm.ComponentModel;
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.Services.Main;
using Microsoft.Maui.Controls;
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Input;
using Microsoft.Maui.ApplicationModel;
using Application = Microsoft.Maui.Controls.Application;

namespace HealthCare.ViewModels.Main
{
    public class MainViewModel : BaseViewModel
    {
        private HealthCare.Services.Main.MainService mainService;


        /// <summary>
        /// Health-history record ID set by Init; it stays 0 until the history loads and is sent as
        /// rq.ID on update.
        /// </summary>
        private int Id{ get;set; }
        private string ma_bn;
        public string Ma_BN
        {
            get => ma_bn;
            set
            {
                SetProperty(ref ma_bn, value);
            }
        }

        private string dia_chi;
        public string Dia_chi
        {
            get => dia_chi;
            set
            {
                SetProperty(ref dia_chi, value);
            }
        }


        private ImageSource avatar;
        public ImageSource Avatar
        {
            get => avatar;
            set
            {
                SetProperty(ref avatar, value);
            }
        }

        private Article article ;
        public Article ArticleNews
        {
            get => article;
            set
            {
                SetProperty(ref article, value);
            }
        }

        private IList<Article> ob_news = new List<Article>();
        public IList<Article> Ob_News
        {
            get => ob_news;
            set
            {
                SetProperty(ref ob_news, value);
            }
        }

        private string ho_ten;
        public string Ho_Ten
        {
            get => ho_ten;
            set
            {
                SetProperty(ref ho_ten, value);
            }
        }

        private string ngay_sinh;
        public string Ngay_Sinh
        {
            get => ngay_sinh;
            set
            {
                SetProperty(ref ngay_sinh, value);
            }
        }
        private string cccd;
        public string CCCD
        {
            get => cccd;
            set
            {
                SetProperty(ref cccd, value);
            }
        }
        private string sdt;
        public string SDT
        {
            get => sdt;
            set
            {
                SetProperty(ref sdt, value);
            }
        }
        private string di_ung;
        public string Di_Ung
        {
            get => di_ung;
            set
            {
                SetProperty(ref di_ung, value);
            }
        }

        private string tieu_su;
        public string Tieu_Su
        {
            get => tieu_su;
            set
            {
                SetProperty(ref tieu_su, value);
            }
        }

        private bool hepatitisB;
        public bool HepatitisB
        {
            get => hepatitisB;
            set
            {
                SetProperty(ref hepatitisB, value);
            }
        }

        private bool hepatitisC;
        public bool HepatitisC
        {
            get => hepatitisC;
            set
            {
                SetProperty(ref hepatitisC, value);
            }
        }

        private bool tuberculosis;
        public bool Tuberculosis
        {
            get => tuberculosis;
            set
            {
                SetProperty(ref tuberculosis, value);
            }
        }

        private bool surgery;
        public bool Surgery
        {
            get => surgery;
            set
            {
                SetProperty(ref surgery, value);
            }
        }

        private bool hiv;
        public bool HIV
        {
            get => hiv;
            set
            {
                SetProperty(ref hiv, value);
            }
        }
        public ICommand Cate_Selected { get; private set; }
        public ICommand Cap_Nhat { get; private set; }
        /// <summary>
        /// Replaced by a new instance at the start of each Init.
        /// </summary>
        private AccountService accountService = new ();
        /// <summary>
        /// Init runs on a thread-pool task that nothing awaits, so the properties fill in after the
        /// constructor returns, and any exception thrown there is shown in an alert.
        /// </summary>
        public MainViewModel()
        {
            // Created before the background task starts, since Init and the update command both
            // use it.
            mainService = new MainService();
            // Initialize Main
            Task.Run(async () =>
            {
                try
                {
                    await Init();
                }
                catch (Exception ex)
                {
                    await MainThread.InvokeOnMainThreadAsync(() => Application.Current.MainPage.DisplayAlert("Thông báo", ex.Message, "Ok"));
                }
            });

            // Update Patient Health
            Cap_Nhat = new Command(async () => {
                // Each tap sends the form's current values.
                await UpdatePatient_HealthHistory();
            });

        }

        public async Task Init()
        {
           
                accountService = new AccountService();
                // The patient call runs on its own task and is waited on with Result, which blocks
                // this thread until it finishes.
                var patient = Task.Run(async () => { return await accountService.GetData_PatientInfo(); }).Result;

                if (patient != null)
                {
                    this.Ho_Ten = patient.FullName;
                    // Birthday text is parsed with DateTime.Parse and reformatted with
                    // ToShortDateString; empty text becomes "", and unparseable text throws, which
                    // the constructor's catch turns into an alert.
                    this.Ngay_Sinh = !string.IsNullOrEmpty(patient.Birthday) ? DateTime.Parse(patient.Birthday).ToShortDateString() : "";
                    // The displayed code is the user name with a fixed label in front.
                    this.Ma_BN = "Mã bệnh nhân " + patient.UserName;
                    this.CCCD = patient.IDCard;
                    this.SDT = patient.Phone;
                    this.Dia_chi = patient.Address;
                    //Avatar
                    if (!string.IsNullOrEmpty(patient.Avatar) && patient.Avatar.Length > 23)
                    {
                        // The avatar is used only when longer than 23 characters, and its first 23
                        // characters are dropped before Base64 decoding.
                        MemoryStream stream_img = new MemoryStream(Convert.FromBase64String(patient.Avatar.Substring(23)));

                        // The decoded bytes sit in one MemoryStream, and the factory hands back
                        // that same stream.
                        this.Avatar = ImageSource.FromStream(() => { return stream_img; });
                    }

                }
            // History is fetched after patient info, so its values overwrite name, birth date, ID
            // card and phone.
            var patient_History = await mainService.Lay_Thong_Tin_Tien_Xu_Benh_An();
            if (patient_History != null)
            {
                this.Id = patient_History.ID;
                this.Ho_Ten = patient_History.FullName;
                // Here an empty birthday becomes null instead of "".
                this.Ngay_Sinh = !string.IsNullOrEmpty(patient_History.Birthday.ToString()) ? DateTime.Parse(patient_History.Birthday.ToString()).ToShortDateString() : null;
                this.CCCD = patient_History.IDCard;
                this.SDT = patient_History.Phone;
                this.Di_Ung = patient_History.DrugAllergy;
                this.Tieu_Su = patient_History.Prehistoric;
                // Each condition goes through ToString and then bool.Parse: "True" or "true" gives
                // true, empty text gives false, and other text throws into the constructor's
                // catch.
                this.HepatitisB = !string.IsNullOrEmpty(patient_History.HepatitisB.ToString()) ? bool.Parse(patient_History.HepatitisB.ToString()) : false;
                this.HepatitisC = !string.IsNullOrEmpty(patient_History.HepatitisC.ToString()) ? bool.Parse(patient_History.HepatitisC.ToString()) : false;
                this.Tuberculosis = !string.IsNullOrEmpty(patient_History.Tuberculosis.ToString()) ? bool.Parse(patient_History.Tuberculosis.ToString()) : false;
                this.Surgery = !string.IsNullOrEmpty(patient_History.Surgery.ToString()) ? bool.Parse(patient_History.Surgery.ToString()) : false;
                this.HIV = !string.IsNullOrEmpty(patient_History.HIV.ToString()) ? bool.Parse(patient_History.HIV.ToString()) : false;
            }


        }

        public async Task UpdatePatient_HealthHistory()
        {

            var rq = new Data_Put_Update_Patient_Health();
            rq.DrugAllergy = this.Di_Ung;
            rq.Prehistoric = this.Tieu_Su;
            // Checked conditions are sent as the string "true" and unchecked ones as null, not
            // "false".
            rq.HepatitisB = this.HepatitisB ? "true" : null;
            rq.HepatitisC = this.HepatitisC ? "true" : null;
            rq.Tuberculosis = this.Tuberculosis ? "true" : null;
            rq.Surgery = this.Surgery ? "true" : null;
            rq.HIV = this.HIV ? "true" : null;
            // The ID from Init ties this update to the loaded history record.
            rq.ID = this.Id;

                var returnMess = await mainService.UpdatePatient_HealthHistory(rq);
                // Whatever message the service returns is shown, whether the update succeeded or
                // not.
                await Application.Current.MainPage.DisplayAlert("Thông báo", returnMess, "Ok");
             
            

        }
    }
}
