// The medical record pages through their view models as the pages join them, against the clinic server stand-in.
using HealthCare.ViewModels.FileUser;
using HealthCare.Views.FileUser;
using PhoneHost;
using Xunit;

namespace AppTests
{
    /// <summary>
    /// Joins the shared "App" collection and its single ServerFixture.
    /// </summary>
    [Collection("App")]
    public class RecordTests
    {
        /// <summary>
        /// Each test starts the app and logs in through the services, but stays on the login page;
        /// the helpers below put the record page at the root themselves.
        /// </summary>
        public RecordTests(ServerFixture server) => Phone.Start(server);

        /// <summary>
        /// Makes FileUserView the root inside a NavigationPage, so detail pages can be pushed onto
        /// it. It waits until both of the login's visits are loaded.
        /// </summary>
        static (FileUserView page, FileUserViewModel vm) Visits()
        {
            var page = Phone.AtRoot(() => new FileUserView());
            var vm = Phone.Vm<FileUserViewModel>(page);
            Phone.Until(() => vm.Load_Data && vm.ReminderList.Count == 2, "the visits");
            return (page, vm);
        }

        /// <summary>Opens the first visit's detail and from it the group named <paramref name="group"/>.</summary>
        static T Group<T>(string group) where T : Page
        {
            // Opens visit KB240315001, waits for its group buttons, then taps the one with the
            // given name.
            var (_, visits) = Visits();
            Phone.Do(visits.DetailCommand, visits.ReminderList.Single(v => v.Ma_Benh_An == "KB240315001"));
            Phone.Until(() => Phone.Current is FileUserDetailView, "the visit");
            var detail = Phone.Vm<FileUserDetailViewModel>();
            Phone.Until(() => detail.Data_Item, "the visit's groups");
            Phone.Do(detail.DetailCommand, detail.Group_Data_List.Single(g => g.Group_Name == group));
            Phone.Until(() => Phone.Current is T, typeof(T).Name);
            // The cast cannot fail because the wait above only ends once the current page is a T.
            return (T)Phone.Current;
        }

        [Fact]
        public void VisitsAreListedFromTheLoginsHistory()
        {
            var (_, vm) = Visits();
            var visit = vm.ReminderList.Single(v => v.Ma_Benh_An == "KB240315001");
            Assert.Equal("Khám sức khỏe tổng quát", visit.Ten_Goi_Kham);
            Assert.Equal("15/03/2024", visit.Ngay_Kham);
            // A non-empty list leaves the no-data flag off.
            Assert.False(vm.Khong_Co_Data);
        }

        [Fact]
        public void TheDatePickedFiltersTheVisits()
        {
            var (page, vm) = Visits();
            // Sets the DatePicker found in the page's visual tree; the binding carries the date
            // into vm.Ngay, as the next line checks.
            HostPlatform.Run(() => page.GetVisualTreeDescendants().OfType<DatePicker>().Single().Date = new DateTime(2024, 4, 2));
            Assert.Equal(new DateTime(2024, 4, 2), vm.Ngay.Date);
            Phone.Do(vm.TimCommand);
            // Searching on 2 April leaves only visit KB240402007.
            Phone.Until(() => vm.Load_Data && vm.ReminderList.Count == 1, "the filtered visits");
            Assert.Equal("KB240402007", vm.ReminderList[0].Ma_Benh_An);

            // Set directly on the view model; no visit falls on 3 April, so the search returns
            // none.
            vm.Ngay = new DateTime(2024, 4, 3);
            Phone.Do(vm.TimCommand);
            Phone.Until(() => vm.Load_Data && vm.ReminderList.Count == 0, "no visit that day");
        }

        [Fact]
        public void AVisitShowsOneButtonPerResultGroupOrItsImages()
        {
            var (_, visits) = Visits();
            Phone.Do(visits.DetailCommand, visits.ReminderList.Single(v => v.Ma_Benh_An == "KB240315001"));
            Phone.Until(() => Phone.Current is FileUserDetailView, "the visit");
            var groups = Phone.Vm<FileUserDetailViewModel>();
            Phone.Until(() => groups.Data_Item, "the groups");
            // the conclusion first, then one button per GroupViewCode (the two clinical services share one)
            Assert.Equal("Kết Luận", groups.Group_Data_List[0].Group_Name);
            // Sorted with the ordinal comparer because only the first group's position is fixed.
            // Five names cover six services because the two clinical services share one button.
            Assert.Equal(new[] { "Lâm Sàng", "Siêu Âm", "X-Quang", "Xét Nghiệm", "Điện Tim" }, groups.Group_Data_List.Skip(1).Select(g => g.Group_Name).Order(StringComparer.Ordinal));
            // IDs number all six buttons 1 to 6 in list order, the conclusion included.
            Assert.Equal(Enumerable.Range(1, 6), groups.Group_Data_List.Select(g => g.ID));
            Assert.False(groups.Data_IMG);

            // a visit with the image server's address and header shows its result images instead
            Phone.Do(visits.DetailCommand, visits.ReminderList.Single(v => v.Ma_Benh_An == "KB240402007"));
            // The first detail page is also a FileUserDetailView, so the wait also requires a
            // different binding context to know the second visit is on top.
            Phone.Until(() => Phone.Current is FileUserDetailView top && top.BindingContext != groups, "the second visit");
            var images = Phone.Vm<FileUserDetailViewModel>();
            Phone.Until(() => images.Data_IMG, "the images");
            Assert.Equal(2, images.List_IMG.Count);
            // This visit shows its result images, not the group buttons.
            Assert.False(images.Data_Item);
        }

        [Fact]
        public void TheClinicalExamIsLoadedByItsPage()
        {
            // Group returns the pushed page, and Vm reads that page's own BindingContext.
            var vm = Phone.Vm<LamSangViewModel>(Group<LamSangView>("Lâm Sàng"));
            Phone.Until(() => vm.Data, "the clinical items");
            Assert.Equal(new[] { "1 . Khám nội tổng quát", "2 . Khám mắt" }, vm.lamSangViews.Select(i => i.Ten_Muc_Kham));
            Assert.Equal("Tim đều Phổi trong", vm.lamSangViews[0].Ghi_Nhan);
            Assert.Equal("Kết luận : Bất Thường", vm.lamSangViews[1].Ket_Luan);
            // The abnormal item carries the orange colour #f97e17.
            Assert.Equal("#f97e17", vm.lamSangViews[1].Mau_Bat_Thuong);
        }

        [Fact]
        public void UltrasoundListsItsResultAndOpensItsImages()
        {
            var vm = Phone.Vm<SieuAmViewModel>(Group<SieuAmView>("Siêu Âm"));
            Phone.Until(() => vm.Data, "the ultrasound results");
            // Assert.Single both checks there is one result and returns it.
            var result = Assert.Single(vm.sieuAmViews);
            Assert.Equal("Gan nhiễm mỡ độ I", result.Chan_Doan);
            Assert.Equal("Bất Thường", result.Tinh_Trang);

            Phone.Do(vm.DetailCommand, result);
            Phone.Until(() => Phone.Current is SieuAmDetailView, "the ultrasound detail");
            var detail = Phone.Vm<SieuAmDetailViewModel>();
            Assert.Equal("Siêu âm bụng tổng quát Bất Thường", detail.Title);
            Assert.Equal(2, detail.List_IMG.Count);
            Assert.Contains("nhu mô tăng âm nhẹ", detail.Content);
            Assert.Equal("Gan nhiễm mỡ độ I", detail.Chan_Doan);
            // a result without images still shows its diagnosis
            Assert.Equal("Gan nhiễm mỡ độ I", new SieuAmDetailViewModel(new SieuAmViewModel.SieuAm_Group { Chan_Doan = result.Chan_Doan }).Chan_Doan);
        }

        [Fact]
        public void TheEcgShowsItsResult()
        {
            var page = Group<DienTimView>("Điện Tim");
            var vm = Phone.Vm<DienTimViewModel>(page);
            Phone.Until(() => vm.Show_Data, "the ECG");
            Assert.Contains("Nhịp xoang đều", vm.Content);
            // The picture is set after the text, so it gets its own wait.
            Phone.Until(() => vm.IMG != null, "the ECG picture");
            var shown = HostPlatform.Run(() => page.GetVisualTreeDescendants().OfType<Image>().Single().Source);
            // The one Image on the page must use a URI source whose path contains /images/.
            Assert.Contains("/images/", Assert.IsType<UriImageSource>(shown).Uri.AbsolutePath);
        }

        [Fact]
        public void TheXrayFilmOpensInTheLauncher()
        {
            var vm = Phone.Vm<XQuangViewModel>(Group<XQuangView>("X-Quang"));
            Phone.Until(() => vm.Data, "the X-ray results");
            var film = Assert.Single(vm.listPACs);
            Assert.Equal("Bình Thường", film.Ket_Qua);
            Assert.Equal("BS. Võ Quốc Huy", film.Bac_Si_Thuc_Hien);

            Phone.Do(vm.DetailCommand, film);
            // Passing the link through new Uri gives the same text form the host records when the
            // launcher opens it.
            Phone.Until(() => { lock (HostPlatform.Opened) return HostPlatform.Opened.Contains("launcher: open " + new Uri(film.Link_Xem_Film)); }, "the film link");
        }

        [Fact]
        public void LabResultsHideDisabledTestsAndColourAbnormalOnes()
        {
            var vm = Phone.Vm<XetNghiemViewModel>(Group<XetNghiemView>("Xét Nghiệm"));
            Phone.Until(() => vm.Data, "the lab results");
            // HbA1c's test code is disabled; Abnormal 2 or more is orange, 1 green, 0 or empty keeps the default
            Assert.Equal(new[] { "Bạch cầu", "Đường huyết", "Cholesterol", "Huyết sắc tố" }, vm.list_item_lab.Select(l => l.TestName));
            // #038C48 is the green and #f97e17 the orange; the first and last items keep the
            // default #FFFFF.
            Assert.Equal(new[] { "#FFFFF", "#f97e17", "#038C48", "#FFFFF" }, vm.list_item_lab.Select(l => l.Mau_Sac));
            Assert.Equal("mmol/L", vm.list_item_lab[1].Unit);
        }

        [Fact]
        public void TheConclusionShowsThePatientTheSignatureAndTheFindings()
        {
            var vm = Phone.Vm<KetLuanViewModel>(Group<KetLuanView>("Kết Luận"));
            Phone.Until(() => vm.Data, "the conclusion");
            // Name and Level carry a leading " : " for the label in front of them.
            Assert.Equal(" : Nguyễn Văn An", vm.Name);
            Assert.Equal(" : Loại II", vm.Level);
            Assert.Equal("tick.png", vm.Tick);   // SumStatus 20: closed
            // The doctor's signature must be present.
            Assert.NotEmpty(vm.Chu_Ky_BS);
            // only the findings with both a conclusion and an advice are listed
            Assert.Equal(new[] { "Khám nội tổng quát", "Khám mắt" }, vm.List_Benh_Ly.Select(b => b.Name));
            Assert.Equal("Kết luận : Tim đều Phổi trong", vm.List_Benh_Ly[0].ConcludePlus);
            // The English titles stay hidden.
            Assert.False(vm.Show_Title_Eng);
        }
    }
}
