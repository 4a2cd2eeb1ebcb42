// The account pages through their view models as the pages join them, against the clinic server stand-in.
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.ViewModels.Account;
using HealthCare.Views.Account;
using PhoneHost;
using Xunit;

namespace AppTests
{
    /// <summary>
    /// Grouping these tests in the "App" xUnit collection keeps them from running in parallel with
    /// one another, which matters because they all drive the one static phone host and its dialog
    /// record.
    /// </summary>
    [Collection("App")]
    public class AccountTests
    {
        /// <summary>
        /// xUnit builds a new instance for each test, so Phone.Start runs against the shared server
        /// before every test.
        /// </summary>
        public AccountTests(ServerFixture server) => Phone.Start(server);

        /// <summary>
        /// The same temp path is rewritten by each run of the avatar test, so no earlier file can
        /// leak into the result.
        /// </summary>
        static readonly string picture = Path.Combine(Path.GetTempPath(), "AccountTests.avatar.webp");

        /// <summary>
        /// Puts the account menu at the root and runs InitList on the host platform, awaiting it so
        /// the header fields and ReminderList are filled before any caller reads them.
        /// </summary>
        async Task<AccountViewModel> Menu()
        {
            var vm = Phone.Vm<AccountViewModel>(Phone.AtRoot(() => new AccountView()));
            await HostPlatform.Run(vm.InitList);
            return vm;
        }

        [Fact]
        public async Task HeaderAndMenuOpenTheAccountPages()
        {
            var vm = await Menu();
            Assert.Equal("Nguyễn Văn An", vm.Ho_Ten);
            Assert.Equal("BN000101", vm.Ma_BN);
            // Menu ids 5 and 8 are expected to be absent, and the loop below opens only the ids
            // that have pages of their own.
            Assert.Equal(new[] { 1, 2, 3, 4, 6, 7, 9 }, vm.ReminderList.Select(m => m.Id));
            Assert.True(vm.Co_data_the_y_te);

            // Each pair maps a menu id to the page type its detail command must open.
            foreach (var (id, page) in new[] { (1, typeof(AccountInfoView)), (2, typeof(AvatarView)), (4, typeof(AddPeopleView)), (6, typeof(MedicalCardView)), (7, typeof(DrugsView)) })
            {
                Phone.Do(vm.DetailCommand, vm.ReminderList.First(m => m.Id == id));
                Phone.Until(() => Phone.Current.GetType() == page, page.Name);
                // Popping and then waiting for the platform to go idle returns to the menu, so the
                // next detail command starts from the same page instead of from the page just
                // opened.
                HostPlatform.Run(() => Phone.Current.Navigation.PopAsync());
                HostPlatform.WaitIdle();
            }
        }

        [Fact]
        public async Task PersonalInfoIsShownAndSaved()
        {
            var vm = Phone.Vm<AccountInfoViewModel>(Phone.AtRoot(() => new AccountInfoView()));
            // The profile arrives after the page is created, so every assertion below waits on the
            // name first.
            Phone.Until(() => vm.Ho_Ten == "Nguyễn Văn An", "the profile");
            Assert.True(vm.Nam);
            // Only the date part is compared, so a time of day sent with the birth date does not
            // matter.
            Assert.Equal(new DateTime(1990, 5, 12), vm.Ngay_Sinh.Date);

            vm.Dia_Chi = "45 Hai Bà Trưng, Quận 3";
            Assert.Equal("Đã cập nhật Thành công", Phone.Alert(vm.Cap_Nhat));
            // Reading back through a fresh AccountService checks that the server stored the
            // address, not just the view model.
            Assert.Equal("45 Hai Bà Trưng, Quận 3", (await new AccountService().GetData_PatientInfo()).Address);
        }

        [Fact]
        public async Task APickedPictureBecomesTheAvatar()
        {
            var bytes = new byte[] { 82, 73, 70, 70, 1, 2, 3, 4 };
            File.WriteAllBytes(picture, bytes);
            var vm = Phone.Vm<AvatarViewModel>(Phone.AtRoot(() => new AvatarView()));
            // Waiting for the current avatar first means the refusal below comes from having
            // picked nothing, not from a page still loading.
            Phone.Until(() => vm.myImage != null, "the current avatar");

            Assert.Equal("Vui lòng chọn ảnh trước khi lưu", Phone.Alert(vm.Update_Image));

            // File dialogs are answered with the temp picture; any other dialog takes its first
            // choice, or null when it has none.
            HostPlatform.AutoAnswer = d => d.Kind == "file" ? picture : d.Choices.FirstOrDefault();
            Phone.Do(vm.chonanhCommand);
            Phone.Until(() => vm.stream != null, "the picked picture");
            Assert.Equal("Đã cập nhật Avatar thành công.", Phone.Alert(vm.Update_Image));
            // The stored avatar must be a webp data URI holding exactly the bytes written to the
            // file.
            Assert.Equal("data:image/webp;base64," + Convert.ToBase64String(bytes), (await new AccountService().GetData_PatientInfo()).Avatar);
        }

        [Fact]
        public async Task AFamilyMemberIsFoundByPhoneAddedAndDeleted()
        {
            var family = Phone.Vm<AddPeopleViewModel>(Phone.AtRoot(() => new AddPeopleView("101")));
            // Init is awaited here so the relationship count taken next is the loaded count, which
            // the delete at the end must restore.
            await HostPlatform.Run(() => family.Init("101"));
            int before = family.List_Data_Relationships.Count;

            Phone.Do(family.themthanhvienCommnad);
            Phone.Until(() => Phone.Current is PopupAddPeopleView, "the add page");
            var add = Phone.Vm<PopupAddPeopleViewModel>();
            // The six relationship types must be loaded before a relationship can be chosen
            // further down.
            Phone.Until(() => add.Relationships.Count == 6, "the relationship types");

            add.Phone = "0912345678";
            // Searching for the account's own phone number is refused with an alert, and nothing
            // is searched.
            Assert.Equal("Tài khoản này là của chính chủ ! Không thể thêm", Phone.Alert(add.SearchCommand));

            add.Phone = "0987654321";
            Phone.Do(add.SearchCommand);
            Phone.Until(() => add.Co_Data_User, "the found patient");
            Assert.Equal("Trần Thị Bình", add.Ho_Ten);
            // a later search that finds no one leaves no patient to link
            add.Phone = "0900000009";
            Phone.Do(add.SearchCommand);
            Phone.Until(() => add.Khong_Data_User, "no patient");
            Assert.Equal("Vui lòng tìm kiếm thông tin trước ", Phone.Alert(add.SaveCommand));
            add.Phone = "0987654321";
            Phone.Do(add.SearchCommand);
            Phone.Until(() => add.Co_Data_User, "the found patient");
            // Relationship id "3" is the one the reloaded list is expected to show as "Vợ".
            add.Relationship = add.Relationships.First(r => r.id == "3");
            Assert.Equal("Thành công", Phone.Alert(add.SaveCommand));

            await HostPlatform.Run(() => family.Init("101"));
            var added = family.List_Data_Relationships.Single(r => r.FullName == "Trần Thị Bình");
            Assert.Equal("Vợ", added.RelationshipType);

            // Phone.Mark is taken before the delete so that the dialogs it raises can be indexed
            // from n; the wait needs at least two of them, and the second, at n + 1, must carry
            // the success message.
            int n = Phone.Mark;
            Phone.Do(family.DeleteCommand, added);
            Phone.Until(() => Phone.Mark >= n + 2 && family.List_Data_Relationships.Count == before, "the delete");
            // The dialog record is read under its lock because the host adds to it while the app
            // runs.
            lock (HostPlatform.Dialogs) Assert.Equal("Thành công", HostPlatform.Dialogs[n + 1].Message);
        }

        [Fact]
        public async Task CardsShowTheirBillsAndServiceLines()
        {
            var menu = await Menu();
            // The card page is built from the card list the menu already loaded, not from a new
            // request.
            var page = Phone.AtRoot(() => new MedicalCardView(menu.List_data_the_y_te));
            var vm = Phone.Vm<MedicalCardViewModel>(page);
            Phone.Until(() => vm.Many_Data, "the cards");
            // a card at status 4 or above gets an empty row of its own, with no bills
            Assert.Equal(new[] { "TYT0001", "TYT0002", null }, vm.ListDataMedical.Select(c => c.MaThe));
            // The third row is the status-4 card, which has no bill list at all (null), not an
            // empty one.
            Assert.Null(vm.ListDataMedical[2].ListDataMedicalDetail);
            var card = vm.ListDataMedical.Single(c => c.MaThe == "TYT0001");
            Assert.Equal("Đã Kích Hoạt", card.Tinhtrang);
            Assert.Equal(2, card.ListDataMedicalDetail.Count);
            // 2,500,000 less the two bills (670,000 and 800,000), each counted once however many lines it has
            Assert.Equal("1030000", new string(card.Conlai.Where(char.IsDigit).ToArray()));

            // the list draws its cards with the template made for them
            var shown = HostPlatform.Run(() =>
            {
                // The template is instantiated by hand and bound to the card, and its label texts
                // are joined with "|", so a caption label and the value label after it can be
                // matched as one "caption|value" pair.
                var view = (View)page.FindByName<CollectionView>("ListDataMedicalView").ItemTemplate.CreateContent();
                view.BindingContext = card;
                return string.Join("|", view.GetVisualTreeDescendants().OfType<Label>().Select(l => l.Text));
            });
            Assert.Contains("Mã thẻ|TYT0001", shown);
            Assert.Contains("Tình trạng|Đã Kích Hoạt", shown);

            Phone.Do(vm.DetailCommand, card);
            Phone.Until(() => Phone.Current is MedicalCardDetailView, "the card's bills");
            var bills = Phone.Vm<MedicalCardDetailViewModel>();
            Phone.Do(bills.PhieuThuCommand, bills.ListDataMedical_Detail.Single(b => b.SoPhieu == "PT240315001"));
            Phone.Until(() => Phone.Current is MedicalPhieuThuView, "the bill's lines");
            // that page's view model is internal to the app: its list is read by name
            var lines = Phone.Vm<object>();
            // Reflection reads the list by name, so renaming that property breaks this test only
            // at run time.
            var shownLines = (IEnumerable<Medical_Card_Detail_Phieu_Thu>)lines.GetType().GetProperty("ListDataMedical_PhieuThu").GetValue(lines);
            Assert.Equal(new[] { "Khám nội tổng quát", "Siêu âm bụng tổng quát", "Xét nghiệm máu" }, shownLines.Select(l => l.TenDichVu));
            // Amounts on the lines page are formatted with comma thousands separators, as in
            // "270,000".
            Assert.Equal("270,000", shownLines.Last().ThanhTien);
        }

        [Fact]
        public async Task PrescriptionsListNewestFirstAndOpenTheirDrugs()
        {
            var vm = Phone.Vm<DrugsViewModel>(Phone.AtRoot(() => new DrugsView()));
            Phone.Until(() => vm.Done_Load, "the prescriptions");
            // Newest first means prescription 502 comes before 501.
            Assert.Equal(new[] { 502, 501 }, vm.List_Prescription_Info.Select(p => p.Id_Toa_Thuoc));
            // StatusID 1 is a written prescription, anything else a paid one
            Assert.Equal(new[] { "Đã Kê Toa", "Đã Thanh Toán" }, vm.List_Prescription_Info.Select(p => p.Status));

            // Local helper: opens the prescription at the given index, waits for the drugs page
            // and for its data to finish loading, and returns that page's view model; it is used
            // twice, with TapBack returning to the list between the two calls.
            DrugsDetailViewModel Open(int index)
            {
                Phone.Do(vm.DetailCommand, vm.List_Prescription_Info[index]);
                Phone.Until(() => Phone.Current is DrugsDetailView, "the drugs page");
                var page = Phone.Vm<DrugsDetailViewModel>();
                Phone.Until(() => page.Done_Load, "the drugs");
                return page;
            }
            // Index 1 is the older prescription, 501.
            var drugs = Open(1);
            // the name is the text between "- " and the first '<'
            Assert.Equal(new[] { "Omeprazol 20mg", "Gaviscon" }, drugs.List_Prescription_Detail_Info.Select(d => d.Product_Name));
            Assert.Equal("Uống 1 gói sau ăn trưa", drugs.List_Prescription_Detail_Info[1].Dosage);

            // a name with no '<' runs to its end
            Phone.Do(drugs.TapBackCommand);
            Phone.Until(() => Phone.Current is DrugsView, "the prescriptions");
            // Index 0 is prescription 502.
            drugs = Open(0);
            Assert.Equal(new[] { "Paracetamol 500mg", "Vitamin C 500mg" }, drugs.List_Prescription_Detail_Info.Select(d => d.Product_Name));
        }

        [Fact]
        public async Task PersonalInfoNeedsANameABirthDateAndASex()
        {
            var vm = Phone.Vm<AccountInfoViewModel>(Phone.AtRoot(() => new AccountInfoView()));
            Phone.Until(() => vm.Ho_Ten == "Nguyễn Văn An", "the profile");

            // Applies a change and expects Cap_Nhat to answer with the given alert; the changes
            // build on each other, so each call puts back the field the previous call broke before
            // it breaks the next, and only one rule fails at a time.
            void Refused(Action change, string message)
            {
                change();
                Assert.Equal(message, Phone.Alert(vm.Cap_Nhat));
            }
            Refused(() => vm.Ho_Ten = "", "Vui lòng nhập họ và tên ");
            // A birth date of the current moment counts as no birth date chosen.
            Refused(() => { vm.Ho_Ten = "Nguyễn Văn An"; vm.Ngay_Sinh = DateTime.Now; }, "Vui lòng chọn ngày sinh ");
            Refused(() => { vm.Ngay_Sinh = new DateTime(1990, 5, 12); vm.Nam = false; }, "Vui lòng chọn giới tính ");
            // The server still has "Nam", so none of the refused saves, including the one that
            // cleared Nam, reached it.
            Assert.Equal("Nam", (await new AccountService().GetData_PatientInfo()).Sex);
        }
    }
}
