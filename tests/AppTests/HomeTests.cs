// Home and information jobs (home page, BMI history, news, specialty, hotline, service packages, health
// history, notifications) through their view models as the pages join them, on the phone host, against
// the clinic server stand-in.
using HealthCare.Models;
using HealthCare.Services.Main;
using HealthCare.Services.Notifications;
using HealthCare.ViewModels.FileUser;
using HealthCare.ViewModels.Hotline;
using HealthCare.ViewModels.Main;
using HealthCare.ViewModels.MedicalSpecialist;
using HealthCare.ViewModels.News;
using HealthCare.ViewModels.Notifications;
using HealthCare.ViewModels.ServicePackage;
using HealthCare.Views.FileUser;
using HealthCare.Views.Hotline;
using HealthCare.Views.Main;
using HealthCare.Views.News;
using HealthCare.Views.ServicePackage;
using PhoneHost;
using Xunit;

namespace AppTests
{
    /// <summary>
    /// Joins the "App" collection, so every test class shares the one ServerFixture, and its server
    /// runs for the whole test run. Test parallelization is turned off for the assembly, so these
    /// tests never run alongside the static Phone state that other classes also drive.
    /// </summary>
    [Collection("App")]
    public class HomeTests
    {
        /// <summary>
        /// Injected by xUnit from the collection fixture; it is used to sign in and to read the
        /// lines the server logs for pushes.
        /// </summary>
        readonly ServerFixture server;

        public HomeTests(ServerFixture server)
        {
            this.server = server;
        }

        /// <summary>Signed in as the seed's first patient, on the home page once it has loaded.</summary>
        Main2ViewModel Home()
        {
            // Clears leftover dialogs, logs in as 0912345678 with 123456 through the services,
            // then launches the app and waits until the shell is the root.
            Phone.SignedIn(server);
            // Vm casts the current page's BindingContext with `as`, so it returns null if anything
            // other than the home page is on screen; the assert catches that.
            var home = Phone.Vm<Main2ViewModel>();
            Assert.NotNull(home);
            // The lists are null until loaded, and `?.Count > 0` is then false rather than an
            // exception, so the wait keeps polling. The default limit is 20 s, after which the
            // test fails with the rendered screen text.
            Phone.Until(() => home.Done_Load && home.List_BS?.Count > 0 && home.List_CK?.Count > 0, "the home page");
            return home;
        }

        [Fact]
        public void HomeShowsGreetingLastBmiTilesNewsSpecialtiesAndDoctors()
        {
            var home = Home();
            Assert.IsType<MainView2>(Phone.Current);
            Assert.Equal("Nguyễn Văn An", home.Name);
            // One tuple compare checks the latest visit's date, weight, height and category
            // together. The same values appear as the newest row on the BMI page in the next test.
            Assert.Equal(("02/04/2024", "67(kg)", "170(cm)", "Thừa cân"), (home.NgayKham, home.CanNang, home.ChieuCao, home.KetQua));
            // The tiles come in id order 1 to 4; id 3 is the one the service-package test taps.
            Assert.Equal(new[] { 1, 2, 3, 4 }, home.SelectList.Select(s => s.Id));
            Assert.Equal(4, home.List_Banner.Count);
            Assert.Equal(3, home.List_CK.Count);
            // up to four doctors whose rank holds "II"
            Assert.Equal(new[] { "BS. Lê Minh Tâm", "BS. Võ Quốc Huy", "BS. Hoàng Gia Bảo" }, home.List_BS.Select(b => b.Ten_Bac_Si));

            // the item templates show each item's fields
            string screen = Phone.Show();
            // Show waits for the UI to go idle and renders the whole screen as text. These strings
            // come from the greeting, the tile, specialty and doctor templates, so each template
            // must bind its fields.
            foreach (var text in new[] { "Nguyễn Văn An", "Tra cứu bệnh án", "Chẩn đoán hình ảnh", "BS. Võ Quốc Huy", "Thạc sĩ - Bác sĩ CKII" })
                Assert.Contains(text, screen);
        }

        [Fact]
        public void BmiHistoryListsEveryVisitWithItsOwnCategory()
        {
            var home = Home();
            // Do only runs the command on the UI thread; navigation completes later, hence the
            // wait that follows.
            Phone.Do(home.BMICommand);
            Phone.Until(() => Phone.Current is BMIView);
            var vm = Phone.Vm<BMIViewModel>();
            Phone.Until(() => vm.Done_Load && vm.List_BMI.Count == 2, "the BMI history");

            // NgayKham is a dd/MM/yyyy string, so ordering compares text. "02/04/2024" sorts
            // before "15/03/2024" because '0' < '1', which puts the April visit at index 0 even
            // though it is the later date.
            var rows = vm.List_BMI.OrderBy(r => r.NgayKham).ToList();
            // 23.2 agrees with 67 / 1.70² ≈ 23.18 rounded to one decimal.
            Assert.Equal(("02/04/2024", "67(kg)", "170(cm)", "23.2"), (rows[0].NgayKham, rows[0].CanNang, rows[0].ChieuCao, rows[0].BMI));
            // 68 / 1.70² ≈ 23.53, matching 23.5; this row's height is not asserted.
            Assert.Equal(("15/03/2024", "68(kg)", "23.5"), (rows[1].NgayKham, rows[1].CanNang, rows[1].BMI));
            Assert.Contains("23.5", Phone.Show());
            // each visit gets the category of its own BMI value
            var login = new HealthCare.Services.Login.LoginService();
            foreach (var row in rows)
                Assert.Equal(login.GetBmiInfoByValue(row.BMI).GetAwaiter().GetResult(), row.KetQua);
            // Pins one known category, so the loop cannot pass just because both sides return the
            // same empty value.
            Assert.Equal("Thừa cân", rows[0].KetQua);
        }

        [Fact]
        public void NewsByGroupAndANewsItemsContent()
        {
            var home = Home();
            Phone.Do(home.ListBanner_Command);
            Phone.Until(() => Phone.Current is ListBannerView);
            var vm = Phone.Vm<ListBannerViewModel>();
            // Before any group is picked, all four items and both group chips must be present.
            Phone.Until(() => vm.Data && vm.List_Banner.Count == 4 && vm.List_Group.Count == 2, "the news list");
            Assert.Contains("Phòng ngừa sốt xuất huyết", Phone.Show());

            // The group is chosen by its display name. The command reloads List_Banner with only
            // that group's items, which the next wait sees as a count of 2.
            Phone.Do(vm.GroupCommand, vm.List_Group.Single(g => g.Name == "Khuyến mãi"));
            Phone.Until(() => vm.Data && vm.List_Banner.Count == 2, "the promotions");
            var item = vm.List_Banner.Single(b => b.Title == "Giảm 20% gói khám tổng quát");
            // The creation date is shown as dd/MM/yyyy.
            Assert.Equal("10/04/2024", item.Ngay_Tao);

            Phone.Do(vm.DetailBannerCommand, item);
            Phone.Until(() => Phone.Current is BannerView);
            // The detail page shows the list item's Content unchanged.
            Assert.Equal(item.Content, Phone.Vm<BannerViewModel>().Content);
        }

        [Fact]
        public void NewsOfAGroupKeepsOnlyThatGroupsItems()
        {
            // With the server given, Start logs in through the services after launch but leaves
            // the app on the login page. The view model below is therefore built on its own, not
            // reached through navigation.
            Phone.Start(server);
            // Construction runs on the UI thread, and the constructor begins loading every news
            // item.
            var vm = HostPlatform.Run(() => new ListBannerViewModel());
            Phone.Until(() => vm.Data && vm.List_Banner.Count == 4, "all news");
            // The Group here carries only an ID, so the filter goes by ID alone, not by name.
            Phone.Do(vm.GroupCommand, new ListBannerViewModel.Group { ID = 1 });
            Phone.Until(() => vm.Data && vm.List_Banner.Count == 2, "group 1");
            // The IDs are sorted before comparing because the list order is not what is being
            // checked.
            Assert.Equal(new[] { 1, 2 }, vm.List_Banner.Select(b => b.Id).OrderBy(i => i));
            // An ID that matches no group still finishes loading, with Data true and an empty
            // list.
            Phone.Do(vm.GroupCommand, new ListBannerViewModel.Group { ID = 99 });
            Phone.Until(() => vm.Data && vm.List_Banner.Count == 0, "an empty group");
        }

        [Fact]
        public void SpecialtyOpensItsDescription()
        {
            var home = Home();
            var specialty = home.List_CK.First(c => c.Ten_Chuyen_Khoa == "Nội tổng quát");
            Phone.Do(home.DetailCommand, specialty);
            var vm = default(MedicalSpecialistViewModel);
            // The assignment inside the lambda captures the view model once the pushed page is
            // current. Until then Vm returns null because the current page's BindingContext is of
            // another type.
            Phone.Until(() => (vm = Phone.Vm<MedicalSpecialistViewModel>()) != null, "the specialty page");
            Assert.Equal("Nội tổng quát", vm.Title);
            // Noidung is the specialty's Description as-is, HTML included, as the `<h3>` check
            // shows.
            Assert.Equal(specialty.Description, vm.Noidung);
            Assert.Contains("<h3>", vm.Noidung);
        }

        [Fact]
        public void HotlineListsTheLinesAndDialsTheOneTapped()
        {
            var home = Home();
            Phone.Do(home.Popup_Lien_He);
            Phone.Until(() => Phone.Current is HotlineView);
            var vm = Phone.Vm<HotlineViewModel>();
            // The assert runs without a wait, so the seven lines must already be filled by the
            // time HotlineView is current.
            Assert.Equal(7, vm.List_Hotline.Count);
            Assert.Contains("Tư vấn thuốc", Phone.Show());
            // Tapping the last line asks the host platform to dial. HostPlatform.Opened records
            // each launch request and is shared across threads, so it is read under its lock.
            Phone.Do(vm.CallCommand, vm.List_Hotline.Last());
            lock (HostPlatform.Opened)
                Assert.Contains("dialer: dial 1900 0000", HostPlatform.Opened);
            Phone.Do(vm.BackCommand);
            // BackCommand pops the hotline page, leaving the home view on top.
            Phone.Until(() => Phone.Current is MainView2, "back home");
        }

        [Fact]
        public void ServicePackagesDetailAndDescription()
        {
            var home = Home();
            // Tile id 3 is the one that opens the service packages.
            Phone.Do(home.SelectedCommand, home.SelectList.Single(s => s.Id == 3));
            Phone.Until(() => Phone.Current is ServicePackageView);
            var vm = Phone.Vm<ServicePackageViewModel>();
            Phone.Until(() => vm.Data && vm.List_GK.Count == 2, "the packages");
            var package = vm.List_GK.Single(p => p.Ten_Goi_Kham == "Gói tầm soát tim mạch");
            // prices are shown with thousands separators
            Assert.Equal(2200000.ToString("N0"), package.Gia);
            Assert.Equal(1500000.ToString("N0"), vm.List_GK.Single(p => p.Id == 1).Gia);

            Phone.Do(vm.DetailCommand, package);
            Phone.Until(() => Phone.Current is ServicePackageViewDetail);
            var detail = Phone.Vm<ServicePackageDetailViewModel>();
            Phone.Until(() => detail.Data, "the package detail");
            Assert.Equal("Gói tầm soát tim mạch", detail.Ten_Goi_Kham);
            Assert.True(detail.Co_Thong_Tin);
            Assert.NotEmpty(detail.List_Hinh_Anh_Goi_Kham);
            // a package without banners is shown too
            var bare = HostPlatform.Run(() => new ServicePackageDetailViewModel(new ServicePackageViewModel.List_Goi_Kham { Id = 99, Ten_Goi_Kham = "Gói không ảnh" }));
            // Data true with Load false means loading ended, and the empty image list shows the
            // page still completes without banners.
            Phone.Until(() => bare.Data && !bare.Load && bare.List_Hinh_Anh_Goi_Kham.Count == 0, "the package without banners");

            Phone.Do(detail.WebviewCommand);
            Phone.Until(() => Phone.Current is PackageWebView, "the description");
            // The web view receives the package's Thong_Tin_Goi_Kham from the list item.
            Assert.Equal(package.Thong_Tin_Goi_Kham, Phone.Vm<PackageWebViewModel>().Thong_Tin_Goi_Kham);
        }

        [Fact]
        public void HealthHistoryFormLoadsAndSavesItsUpdate()
        {
            Phone.SignedIn(server);
            // Switches the shell tab through the screen's command line; that tab's page is bound
            // to MainViewModel.
            Phone.Command("tab 4");
            var vm = Phone.Vm<MainViewModel>();
            // The allergy value arriving is the sign that the form has loaded its stored answers.
            Phone.Until(() => vm.Di_Ung == "Penicillin", "the health history");
            Assert.True(vm.HepatitisB);
            Assert.False(vm.Tuberculosis);

            // Mark is the number of dialogs opened so far; AlertsSince(mark) returns only those
            // opened after this point.
            int mark = Phone.Mark;
            // Both edits run in one call on the UI thread, before the update command reads them.
            Phone.Set(() => { vm.Di_Ung = "Penicillin, Aspirin"; vm.Tuberculosis = true; });
            Phone.Do(vm.Cap_Nhat);
            // Any alert counts as the sign the save finished; its text is not checked.
            Phone.Until(() => Phone.AlertsSince(mark).Count > 0, "the update's alert");
            // Reads back through MainService, bypassing the view model, so the asserts check what
            // the server stored.
            var saved = new MainService().Lay_Thong_Tin_Tien_Xu_Benh_An().GetAwaiter().GetResult();
            Assert.Equal("Penicillin, Aspirin", saved.DrugAllergy);
            // The fields are nullable bools, hence `== true`. HepatitisB was not edited and must
            // still be true after the save.
            Assert.True(saved.Tuberculosis == true);
            Assert.True(saved.HepatitisB == true);
        }

        [Fact]
        public void NotificationPageSendsATestPushToThisDevice()
        {
            Phone.SignedIn(server);
            Phone.Command("tab 3");
            var vm = Phone.Vm<NotiViewModel>();
            // The device token is kept in Preferences under "DeviceToken"; the page must show that
            // same token.
            var token = Preferences.Get("DeviceToken", "");
            Assert.NotEmpty(token);
            Assert.Equal(token, vm.DeviceToken);
            // The badge count is captured before the push so the check below can expect exactly
            // one more.
            int badge = BadgeCounterService.Count;
            Phone.Do(vm.PushNofi);
            // The server logs a line for each push it sends, and the wait looks for the one
            // addressed to this token.
            Phone.Until(() => server.DeviceLines.Any(l => l.StartsWith($"[Push to device {token}]")), "the push");
            Phone.Until(() => BadgeCounterService.Count == badge + 1, "the badge");
        }
    }
}
