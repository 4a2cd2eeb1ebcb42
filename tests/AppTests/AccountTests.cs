// The account pages (C0-C9) through their view models as the pages join them, against the clinic server stand-in.
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.ViewModels.Account;
using HealthCare.Views.Account;
using PhoneHost;
using Xunit;

namespace AppTests
{
    /// <summary>Steps the page tests share: a root page in the app's window, polling, the dialogs the app showed.</summary>
    static class PageSteps
    {
        static Screen screen;

        /// <summary>Puts the page at the root of the app's window, on the host's screen (which sends it its appearing).</summary>
        public static T Show<T>(Func<T> make) where T : Page
        {
            // the app the view models reach (Application.Current) must be the one in the host's window
            if (HostPlatform.Window == null || HostPlatform.Run(() => HostPlatform.Window.Parent != Application.Current))
            {
                HostPlatform.StartApp();
                HostPlatform.WaitIdle();
            }
            screen = new Screen(HostPlatform.Window);
            return HostPlatform.Run(() =>
            {
                var page = make();
#pragma warning disable CS0618 // the app navigates through MainPage
                Application.Current.MainPage = new NavigationPage(page);
#pragma warning restore CS0618
                screen.Render();
                return page;
            });
        }

        public static TVm Vm<TVm>(Page page) => HostPlatform.Run(() => (TVm)page.BindingContext);

#pragma warning disable CS0618
        public static Page Top => HostPlatform.Run(() => Application.Current.MainPage.Navigation.NavigationStack.Last());
#pragma warning restore CS0618

        public static void Run(System.Windows.Input.ICommand command, object parameter = null) => HostPlatform.Run(() => command.Execute(parameter));

        public static async Task Until(Func<bool> ok, string what, int ms = 15000)
        {
            for (var end = DateTime.Now.AddMilliseconds(ms); DateTime.Now < end && !Safe(ok);)
            {
                HostPlatform.Run(() => screen.Render());   // the screen shows the top page: its queued alerts open
                await Task.Delay(100);
            }
            Assert.True(Safe(ok), "timed out waiting for " + what);
        }

        static bool Safe(Func<bool> ok) { try { return ok(); } catch { return false; } }

        public static int DialogCount { get { lock (HostPlatform.Dialogs) return HostPlatform.Dialogs.Count; } }

        /// <summary>Waits for a dialog opened after the first <paramref name="since"/> ones and returns its message.</summary>
        public static async Task<string> NextMessage(int since)
        {
            await Until(() => DialogCount > since, "a dialog");
            lock (HostPlatform.Dialogs) return HostPlatform.Dialogs[since].Message;
        }
    }

    [Collection("App")]
    public class AccountTests
    {
        readonly ServerFixture server;

        public AccountTests(ServerFixture server)
        {
            this.server = server;
            HostPlatform.AutoAnswer = d => d.Kind == "sheet" ? "Ok" : d.Choices.FirstOrDefault();
        }

        static readonly string picture = Path.Combine(Path.GetTempPath(), "AccountTests.avatar.webp");

        async Task SignIn() => Assert.Equal("Success", (await server.SignIn("0912345678", "123456")).Mess);

        async Task<AccountViewModel> Menu()
        {
            var page = PageSteps.Show(() => new AccountView());
            var vm = PageSteps.Vm<AccountViewModel>(page);
            await vm.InitList();
            return vm;
        }

        [Fact]
        public async Task C0_HeaderAndMenuOpenTheAccountPages()
        {
            await SignIn();
            var vm = await Menu();
            Assert.Equal("Nguyễn Văn An", vm.Ho_Ten);
            Assert.Equal("BN000101", vm.Ma_BN);
            Assert.Equal(new[] { 1, 2, 3, 4, 6, 7, 9 }, vm.ReminderList.Select(m => m.Id));
            Assert.True(vm.Co_data_the_y_te);

            foreach (var (id, page) in new[] { (1, typeof(AccountInfoView)), (2, typeof(AvatarView)), (4, typeof(AddPeopleView)), (6, typeof(MedicalCardView)), (7, typeof(DrugsView)) })
            {
                PageSteps.Run(vm.DetailCommand, vm.ReminderList.First(m => m.Id == id));
                await PageSteps.Until(() => PageSteps.Top.GetType() == page, page.Name);
                HostPlatform.Run(() => PageSteps.Top.Navigation.PopAsync());
                HostPlatform.WaitIdle();
            }
        }

        [Fact]
        public async Task C1_PersonalInfoIsShownAndSaved()
        {
            await SignIn();
            var vm = PageSteps.Vm<AccountInfoViewModel>(PageSteps.Show(() => new AccountInfoView()));
            await PageSteps.Until(() => vm.Ho_Ten == "Nguyễn Văn An", "the profile");
            Assert.True(vm.Nam);
            Assert.Equal(new DateTime(1990, 5, 12), vm.Ngay_Sinh.Date);

            vm.Dia_Chi = "45 Hai Bà Trưng, Quận 3";
            int n = PageSteps.DialogCount;
            PageSteps.Run(vm.Cap_Nhat);
            Assert.Equal("Đã cập nhật Thành công", await PageSteps.NextMessage(n));
            Assert.Equal("45 Hai Bà Trưng, Quận 3", (await new AccountService().GetData_PatientInfo()).Address);
        }

        [Fact]
        public async Task C2_APickedPictureBecomesTheAvatar()
        {
            await SignIn();
            var bytes = new byte[] { 82, 73, 70, 70, 1, 2, 3, 4 };
            File.WriteAllBytes(picture, bytes);
            var vm = PageSteps.Vm<AvatarViewModel>(PageSteps.Show(() => new AvatarView()));
            await PageSteps.Until(() => vm.myImage != null, "the current avatar");

            int n = PageSteps.DialogCount;
            PageSteps.Run(vm.Update_Image);
            Assert.Equal("Vui lòng chọn ảnh trước khi lưu", await PageSteps.NextMessage(n));

            // chonanhCommand cannot run on plain net10.0 (FilePickerFileType.Images throws in its type
            // initializer there): the picked file's path is set as that command sets it
            typeof(AvatarViewModel).GetProperty("File_Path", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).SetValue(vm, picture);
            n = PageSteps.DialogCount;
            PageSteps.Run(vm.Update_Image);
            Assert.Equal("Đã cập nhật Avatar thành công.", await PageSteps.NextMessage(n));
            Assert.Equal("data:image/webp;base64," + Convert.ToBase64String(bytes), (await new AccountService().GetData_PatientInfo()).Avatar);
        }

        [Fact]
        public async Task C4_C5_AFamilyMemberIsFoundByPhoneAddedAndDeleted()
        {
            await SignIn();
            var family = PageSteps.Vm<AddPeopleViewModel>(PageSteps.Show(() => new AddPeopleView("101")));
            await family.Init("101");
            int before = family.List_Data_Relationships.Count;

            PageSteps.Run(family.themthanhvienCommnad);
            await PageSteps.Until(() => PageSteps.Top is PopupAddPeopleView, "the add page");
            var add = PageSteps.Vm<PopupAddPeopleViewModel>(PageSteps.Top);
            await PageSteps.Until(() => add.Relationships.Count == 6, "the relationship types");

            int n = PageSteps.DialogCount;
            add.Phone = "0912345678";
            PageSteps.Run(add.SearchCommand);
            Assert.Equal("Tài khoản này là của chính chủ ! Không thể thêm", await PageSteps.NextMessage(n));

            add.Phone = "0987654321";
            PageSteps.Run(add.SearchCommand);
            await PageSteps.Until(() => add.Co_Data_User, "the found patient");
            Assert.Equal("Trần Thị Bình", add.Ho_Ten);
            add.Relationship = add.Relationships.First(r => r.id == "3");
            n = PageSteps.DialogCount;
            PageSteps.Run(add.SaveCommand);
            Assert.Equal("Thành công", await PageSteps.NextMessage(n));

            await family.Init("101");
            var added = family.List_Data_Relationships.Single(r => r.FullName == "Trần Thị Bình");
            Assert.Equal("Vợ", added.RelationshipType);

            n = PageSteps.DialogCount;
            PageSteps.Run(family.DeleteCommand, added);
            await PageSteps.Until(() => PageSteps.DialogCount >= n + 2 && family.List_Data_Relationships.Count == before, "the delete");
            lock (HostPlatform.Dialogs) Assert.Equal("Thành công", HostPlatform.Dialogs[n + 1].Message);
        }

        [Fact]
        public async Task C6_C7_CardsShowTheirBillsAndServiceLines()
        {
            await SignIn();
            var menu = await Menu();
            var page = PageSteps.Show(() => new MedicalCardView(menu.List_data_the_y_te));
            var vm = PageSteps.Vm<MedicalCardViewModel>(page);
            await PageSteps.Until(() => vm.Many_Data, "the cards");
            var card = vm.ListDataMedical.Single(c => c.MaThe == "TYT0001");
            Assert.Equal("Đã Kích Hoạt", card.Tinhtrang);
            Assert.Equal(2, card.ListDataMedicalDetail.Count);
            // 2,500,000 less the two bills (670,000 and 800,000), each counted once however many lines it has
            Assert.Equal("1030000", new string(card.Conlai.Where(char.IsDigit).ToArray()));

            // the list draws its cards with the template made for them
            var shown = HostPlatform.Run(() =>
            {
                var view = (View)page.FindByName<CollectionView>("ListDataMedicalView").ItemTemplate.CreateContent();
                view.BindingContext = card;
                return string.Join("|", view.GetVisualTreeDescendants().OfType<Label>().Select(l => l.Text));
            });
            Assert.Contains("Mã thẻ|TYT0001", shown);
            Assert.Contains("Tình trạng|Đã Kích Hoạt", shown);

            PageSteps.Run(vm.DetailCommand, card);
            await PageSteps.Until(() => PageSteps.Top is MedicalCardDetailView, "the card's bills");
            var bills = PageSteps.Vm<MedicalCardDetailViewModel>(PageSteps.Top);
            PageSteps.Run(bills.PhieuThuCommand, bills.ListDataMedical_Detail.Single(b => b.SoPhieu == "PT240315001"));
            await PageSteps.Until(() => PageSteps.Top is MedicalPhieuThuView, "the bill's lines");
            // that page's view model is internal to the app: its list is read by name
            var lines = PageSteps.Vm<object>(PageSteps.Top);
            var shownLines = (IEnumerable<Medical_Card_Detail_Phieu_Thu>)lines.GetType().GetProperty("ListDataMedical_PhieuThu").GetValue(lines);
            Assert.Equal(new[] { "Khám nội tổng quát", "Siêu âm bụng tổng quát", "Xét nghiệm máu" }, shownLines.Select(l => l.TenDichVu));
            Assert.Equal("270,000", shownLines.Last().ThanhTien);
        }

        [Fact]
        public async Task C8_C9_PrescriptionsListNewestFirstAndOpenTheirDrugs()
        {
            await SignIn();
            var vm = PageSteps.Vm<DrugsViewModel>(PageSteps.Show(() => new DrugsView()));
            await PageSteps.Until(() => vm.Done_Load, "the prescriptions");
            Assert.Equal(new[] { 502, 501 }, vm.List_Prescription_Info.Select(p => p.Id_Toa_Thuoc));
            // StatusID 1 is a written prescription, anything else a paid one
            Assert.Equal(new[] { "Đã Kê Toa", "Đã Thanh Toán" }, vm.List_Prescription_Info.Select(p => p.Status));

            PageSteps.Run(vm.DetailCommand, vm.List_Prescription_Info[1]);
            await PageSteps.Until(() => PageSteps.Top is DrugsDetailView, "the drugs page");
            var drugs = PageSteps.Vm<DrugsDetailViewModel>(PageSteps.Top);
            await PageSteps.Until(() => drugs.Done_Load, "the drugs");
            // the name is the text between "- " and the first '<'
            Assert.Equal(new[] { "Omeprazol 20mg", "Gaviscon" }, drugs.List_Prescription_Detail_Info.Select(d => d.Product_Name));
            Assert.Equal("Uống 1 gói sau ăn trưa", drugs.List_Prescription_Detail_Info[1].Dosage);
        }

        [Fact]
        public async Task PersonalInfoNeedsANameABirthDateAndASex()
        {
            await SignIn();
            var vm = PageSteps.Vm<AccountInfoViewModel>(PageSteps.Show(() => new AccountInfoView()));
            await PageSteps.Until(() => vm.Ho_Ten == "Nguyễn Văn An", "the profile");

            async Task Refused(Action change, string message)
            {
                change();
                int n = PageSteps.DialogCount;
                PageSteps.Run(vm.Cap_Nhat);
                Assert.Equal(message, await PageSteps.NextMessage(n));
            }
            await Refused(() => vm.Ho_Ten = "", "Vui lòng nhập họ và tên ");
            await Refused(() => { vm.Ho_Ten = "Nguyễn Văn An"; vm.Ngay_Sinh = DateTime.Now; }, "Vui lòng chọn ngày sinh ");
            await Refused(() => { vm.Ngay_Sinh = new DateTime(1990, 5, 12); vm.Nam = false; }, "Vui lòng chọn giới tính ");
            Assert.Equal("Nam", (await new AccountService().GetData_PatientInfo()).Sex);
        }
    }
}
