/*
 * Shows one or several medical cards from a list of JSON card records, along with the bills paid
 * with each card. InitList resets the layout flags and runs GetOldMedicalCard, which fetches each
 * card by ID. With one record, the card fills this view model's own properties and One_Data is
 * set. With more, each card becomes a Data_Medical_Card_Show row and Many_Data is set.
 * Get_List_MedicalCard_Detail reads MaThe and GiaTriSuDung and writes the bill lists, DaSuDung and
 * Conlai. Those properties must therefore be set before each call, and they serve as scratch space
 * for every card in a list.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Input;
using HealthCare.Services.Account;
using HealthCare.Views.Account;
using HealthCare.Models;
using Microsoft.Maui.Controls;
using Microsoft.Maui.Networking;
using Newtonsoft.Json;
using CommunityToolkit.Maui.Alerts;
using HealthCare.Services;

namespace HealthCare.ViewModels.Account
{
    public class MedicalCardViewModel : BaseViewModel
    {
        #region UI
        /// <summary>
        /// After InitList runs with a network, Load is false and Show_Data true, even when the
        /// fetch failed.
        /// </summary>
        private bool load;

        public bool Load
        {
            get { return load; }
            set
            {
                SetProperty(ref load, value);
            }
        }

        private bool show_data;

        public bool Show_Data
        {
            get { return show_data; }
            set
            {
                SetProperty(ref show_data, value);
            }
        }

        /// <summary>
        /// Card code; Get_List_MedicalCard_Detail fetches bills for whatever MaThe holds when it is
        /// called.
        /// </summary>
        private string mathe;

        public string MaThe
        {
            get { return mathe; }
            set
            {
                SetProperty(ref mathe, value);
            }
        }

        private string chuthe;

        public string ChuThe
        {
            get { return chuthe; }
            set
            {
                SetProperty(ref chuthe, value);
            }
        }

        private string mabenhnhan;

        public string MaBenhNhan
        {
            get { return mabenhnhan; }
            set
            {
                SetProperty(ref mabenhnhan, value);
            }
        }

        /// <summary>
        /// Card value formatted with group separators by {0:N0}; Get_List_MedicalCard_Detail parses
        /// it back to compute Conlai, so it has to stay a number in the current culture's format.
        /// </summary>
        private string giatrisudung;

        public string GiaTriSuDung
        {
            get { return giatrisudung; }
            set
            {
                SetProperty(ref giatrisudung, value);
            }
        }

        /// <summary>
        /// Total amount used, set by Get_List_MedicalCard_Detail; null after a failed bill fetch.
        /// </summary>
        private string dasudung;

        public string DaSuDung
        {
            get { return dasudung; }
            set
            {
                SetProperty(ref dasudung, value);
            }
        }

        private string solanmienphi;

        public string SoLanMienPhi
        {
            get { return solanmienphi; }
            set
            {
                SetProperty(ref solanmienphi, value);
            }
        }

        private string damienphi;

        public string DaMienPhi
        {
            get { return damienphi; }
            set
            {
                SetProperty(ref damienphi, value);
            }
        }

        private string ngayapdung;

        public string NgayApDung
        {
            get { return ngayapdung; }
            set
            {
                SetProperty(ref ngayapdung, value);
            }
        }

        private string ngayhethan;

        public string NgayHetHan
        {
            get { return ngayhethan; }
            set
            {
                SetProperty(ref ngayhethan, value);
            }
        }

        /// <summary>
        /// Card value minus the amount used; null after a failed bill fetch.
        /// </summary>
        private string conlai;

        public string Conlai
        {
            get { return conlai; }
            set
            {
                SetProperty(ref conlai, value);
            }
        }

        private string tinhtrang;

        public string Tinhtrang
        {
            get { return tinhtrang; }
            set
            {
                SetProperty(ref tinhtrang, value);
            }
        }

        /// <summary>
        /// One_Data and Many_Data pick the single-card or card-list layout; InitList clears both,
        /// and afterwards at most one of them is set.
        /// </summary>
        private bool one_data;

        public bool One_Data
        {
            get { return one_data; }
            set
            {
                SetProperty(ref one_data, value);
            }
        }

        private bool many_data;

        public bool Many_Data
        {
            get { return many_data; }
            set
            {
                SetProperty(ref many_data, value);
            }
        }

        /// <summary>
        /// Rows for the card-list layout, one per input record.
        /// </summary>
        public IList<Data_Medical_Card_Show> listdetailmedical;
        public IList<Data_Medical_Card_Show> ListDataMedical
        {
            get
            {
                return listdetailmedical;
            }
            set
            {
                SetProperty(ref listdetailmedical, value);
            }
        }

        /// <summary>
        /// Bill rows, one per distinct bill code, for the card last handled by
        /// Get_List_MedicalCard_Detail.
        /// </summary>
        public IList<Medical_Card_Detail> listdetailmedicaldetail;
        public IList<Medical_Card_Detail> ListDataMedicalDetail
        {
            get
            {
                return listdetailmedicaldetail;
            }
            set
            {
                SetProperty(ref listdetailmedicaldetail, value);
            }
        }

        /// <summary>
        /// Every receipt line of that card, possibly several per bill; PhieuThuCommand filters it
        /// by bill code.
        /// </summary>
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
        public ICommand PhieuThuCommand { get; private set; }
        public ICommand DetailCommand { get; private set; }
        MedicalCardService MedicalCardService = new MedicalCardService();
        #endregion
        public MedicalCardViewModel(List<string> list_data)
        {
            // Loading is queued on the UI thread and is not awaited, so the page can appear
            // before its properties are set.
            MainThread.BeginInvokeOnMainThread(async () => { await InitList(list_data); });

            // Returns to the navigation root rather than to the previous page.
            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopToRootAsync();
            });

            // Single-card layout: narrows the current card's receipt lines to the tapped bill and
            // opens them; a parameter that is not a Medical_Card_Detail does nothing.
            PhieuThuCommand = new Command(async (e) =>
            {
                Medical_Card_Detail item = e as Medical_Card_Detail;
                MedicalCardService = new MedicalCardService();

                if (item != null)
                {
                    List<Medical_Card_Detail_Phieu_Thu> items = ListDataMedical_PhieuThu.Where(r => r.SoPhieu == item.SoPhieu).ToList();
                    if (items != null)
                    {
                        await Application.Current.MainPage.Navigation.PushAsync(new MedicalPhieuThuView(items));
                    }

                }

            });

            // Card-list layout: opens the detail page with the lists stored on the tapped row,
            // which are null for a card that was skipped.
            DetailCommand = new Command(async (e) =>
            {
                Data_Medical_Card_Show item = e as Data_Medical_Card_Show;
                MedicalCardService = new MedicalCardService();

                if (item != null)
                {
                    await Application.Current.MainPage.Navigation.PushAsync(new MedicalCardDetailView(item.ListDataMedicalDetail, item.ListDataMedical_PhieuThu));
                }

            });
        }
        /// <summary>
        /// Without internet, only a message is shown and no flag changes. Otherwise, any exception
        /// from the fetch, such as a StatusID that is not a number, becomes a message.
        /// </summary>
        public async Task InitList(List<string> list_data)
        {
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK");
            }
            else
            {
                {
                    One_Data = false;
                    Many_Data = false;
                    Load = true;
                    Show_Data = false;
                    try
                    {
                        await GetOldMedicalCard(list_data);
                    }
                    catch
                    {
                        await Application.Current.MainPage.DisplaySnackbar("Đã có lỗi xảy ra, vui lòng thử lại", null, "OK");
                    }
                    // Reached after both success and failure, so the page always leaves the
                    // loading state.
                    Load = false;
                    Show_Data = true;
                }
            }
        }

        public async Task GetOldMedicalCard(List<string> list_data)
        {
            MedicalCardService = new MedicalCardService();
            // An empty list takes the else branch and produces an empty card list with Many_Data
            // set.
            if (list_data.Count() == 1)
            {
                // Each string is a JSON card record whose ID is used to fetch the full card.
                Medical_Card_Data itemDes = JsonConvert.DeserializeObject<Medical_Card_Data>(list_data[0]);
                MedicalCard_Old item = await MedicalCardService.GetOldMedicalCard(itemDes.ID);

                // Only StatusID values below 4 are shown; a missing card or a status of 4 or more
                // leaves the properties unset, but One_Data is still set.
                if (item != null && int.Parse(item.StatusID) < 4)
                {
                    MaThe = item.Code;
                    ChuThe = item.FullName;
                    MaBenhNhan = item.PatientCode;
                    GiaTriSuDung = string.Format("{0:N0}", item.ValuePrice);
                    SoLanMienPhi = item.NumFreeVisit;
                    DaMienPhi = item.NumExtend;
                    NgayApDung = item.ActivedDate;
                    NgayHetHan = item.ExpirationDate;

                    // "1" and "2" each have their own label; any other value below 4, such as "3",
                    // gets the third label.
                    if (item.StatusID == "1")
                    {
                        Tinhtrang = "Chưa Kích Hoạt";
                    }
                    else if (item.StatusID == "2")
                    {
                        Tinhtrang = "Đã Kích Hoạt";
                    }
                    else
                    {
                        Tinhtrang = "Đã Hết Hạn";
                    }

                    // Called after MaThe and GiaTriSuDung are set, because it reads both.
                    await Get_List_MedicalCard_Detail();

                }
                One_Data = true;
            }
            else
            {
                List<Data_Medical_Card_Show> list_data_medical_card_show = new List<Data_Medical_Card_Show>();
                // A row is added for every entry, even when the card was not found; in that case
                // it is left empty.
                foreach (string item_data in list_data)
                {
                    Medical_Card_Data itemDes = JsonConvert.DeserializeObject<Medical_Card_Data>(item_data);
                    MedicalCard_Old item = await MedicalCardService.GetOldMedicalCard(itemDes.ID);
                    Data_Medical_Card_Show data_medical_card_show = new Data_Medical_Card_Show();

                    if (item != null)
                    {

                        if (int.Parse(item.StatusID) < 4)
                        {
                            // Set on the view model as inputs for Get_List_MedicalCard_Detail;
                            // after the loop they hold the last shown card's values.
                            MaThe = item.Code;
                            GiaTriSuDung = string.Format("{0:N0}", item.ValuePrice);

                            data_medical_card_show.MaThe = item.Code;
                            data_medical_card_show.ChuThe = item.FullName;
                            data_medical_card_show.MaBenhNhan = item.PatientCode;
                            data_medical_card_show.GiaTriSuDung = string.Format("{0:N0}", item.ValuePrice);
                            data_medical_card_show.SoLanMienPhi = item.NumFreeVisit;
                            data_medical_card_show.DaMienPhi = item.NumExtend;
                            data_medical_card_show.NgayApDung = item.ActivedDate;
                            data_medical_card_show.NgayHetHan = item.ExpirationDate;

                            if (item.StatusID == "1")
                            {
                                data_medical_card_show.Tinhtrang = "Chưa Kích Hoạt";
                            }
                            else if (item.StatusID == "2")
                            {
                                data_medical_card_show.Tinhtrang = "Đã Kích Hoạt";
                            }
                            else
                            {
                                data_medical_card_show.Tinhtrang = "Đã Hết Hạn";
                            }

                            // Details are fetched only for a card that is shown, so a skipped card
                            // gets no bills.
                            await Get_List_MedicalCard_Detail();

                            // Copied out before the next card overwrites them; each call creates
                            // new list objects, so rows never share lists.
                            data_medical_card_show.DaSuDung = DaSuDung;
                            data_medical_card_show.Conlai = Conlai;
                            data_medical_card_show.ListDataMedicalDetail = ListDataMedicalDetail;
                            data_medical_card_show.ListDataMedical_PhieuThu = ListDataMedical_PhieuThu;
                        }
                    }

                    list_data_medical_card_show.Add(data_medical_card_show);

                }

                // Rows are published once all cards are handled; the first assignment is at once
                // replaced by the second.
                ListDataMedical = new List<Data_Medical_Card_Show>();
                ListDataMedical = list_data_medical_card_show;
                Many_Data = true;
            }
        }

        /// <summary>
        /// Builds the bill rows and receipt lines for the card in MaThe and totals the amount used.
        /// Example: lines for bill A (ValueUse 100000), A (100000) and B (50000) give two bill
        /// rows, three receipt lines and a total of 150000. With GiaTriSuDung "500,000" in a
        /// comma-grouping culture, DaSuDung becomes "150,000" and Conlai "350,000".
        /// </summary>
        public async Task Get_List_MedicalCard_Detail()
        {
            // Without internet, the previous lists and totals stay as they were.
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK");
            }
            else
            {
                // Any parse or service failure leaves empty lists, clears DaSuDung and Conlai, and
                // shows a message.
                try
                {
                    double total_use = 0;
                    MedicalCardService = new MedicalCardService();

                    // Cleared before the request, so the view does not show the previous card's
                    // bills while this card loads.
                    ListDataMedicalDetail = new List<Medical_Card_Detail>();
                    ListDataMedical_PhieuThu = new List<Medical_Card_Detail_Phieu_Thu>();

                    List<Medical_Card_Detail> list_data = new List<Medical_Card_Detail>();
                    List<Medical_Card_Detail_Phieu_Thu> list_data_detail = new List<Medical_Card_Detail_Phieu_Thu>();

                    // A null result leaves both lists empty and the total at 0, so Conlai equals
                    // the card value.
                    List<string> data = await MedicalCardService.GetBillDetailWithMedicalCardList(MaThe);

                    if (data != null)
                    {
                        foreach (string item in data)
                        {
                            MedicalCardUseDetail jsonconvert = JsonConvert.DeserializeObject<MedicalCardUseDetail>(item);
                            // Only the first line with a given bill code adds a bill row and its
                            // ValueUse to the total; later lines of that bill become receipt lines
                            // only. The check scans the rows collected so far.
                            if (list_data.FirstOrDefault(r => r.SoPhieu == jsonconvert.BillCode) == null)
                            {
                                total_use += jsonconvert.ValueUse;
                                list_data.Add(new Medical_Card_Detail()
                                {
                                    ID = jsonconvert.BillID,
                                    BenhNhan = jsonconvert.FullName,
                                    SoPhieu = jsonconvert.BillCode,
                                    NgayThu = jsonconvert.DateBill,
                                    SoTien = string.Format("{0:N0}", jsonconvert.ValueUse)
                                });
                            }

                            // Every line becomes a receipt line; DonGia and ThanhTien are parsed
                            // and reformatted, or left empty when the source text is null or
                            // empty.
                            list_data_detail.Add(new Medical_Card_Detail_Phieu_Thu()
                            {
                                SoPhieu=jsonconvert.BillCode,
                                TenDichVu = jsonconvert.ProductName,
                                DonGia = !string.IsNullOrEmpty(jsonconvert.AffterDiscount) ? string.Format("{0:N0}", double.Parse(jsonconvert.AffterDiscount)) : "",
                                SoLuong = jsonconvert.Amount,
                                ThanhTien = !string.IsNullOrEmpty(jsonconvert.IntoMoney) ? string.Format("{0:N0}", double.Parse(jsonconvert.IntoMoney)) : ""
                            });
                        }
                    }

                    ListDataMedicalDetail = list_data;
                    ListDataMedical_PhieuThu = list_data_detail;
                    DaSuDung = string.Format("{0:N0}", total_use);
                    // double.Parse accepts the group separators that {0:N0} wrote in the same
                    // culture, so the formatted card value turns back into a number.
                    Conlai = string.Format("{0:N0}", double.Parse(GiaTriSuDung) - total_use);

                }
                catch
                {
                    DaSuDung = null;
                    Conlai = null;
                    await Application.Current.MainPage.DisplaySnackbar("Đã có lỗi xảy ra, vui lòng thử lại", null, "OK");
                }

            }
        }

        /// <summary>
        /// One card in the card-list layout; a card that is missing or has StatusID 4 or more stays
        /// an empty instance with every field null.
        /// </summary>
        public class Data_Medical_Card_Show
        {
            public string MaThe { get; set; }
            public string ChuThe { get; set; }
            public string MaBenhNhan { get; set; }
            public string GiaTriSuDung { get; set; }
            public string SoLanMienPhi { get; set; }
            public string DaMienPhi { get; set; }
            public string NgayApDung { get; set; }
            public string NgayHetHan { get; set; }
            public string Tinhtrang { get; set; }
            public string DaSuDung { get; set; }
            public string Conlai { get; set; }
            public IList<Medical_Card_Detail> ListDataMedicalDetail { get; set; }
            public IList<Medical_Card_Detail_Phieu_Thu> ListDataMedical_PhieuThu { get; set; }
        }
    }
}
