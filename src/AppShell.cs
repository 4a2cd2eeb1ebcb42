using HealthCare.ViewModels.Main;
using HealthCare.Views.Account;
using HealthCare.Views.Main;
using HealthCare.Views.Notification;

namespace HealthCare
{
    /// <summary>
    /// The signed-in root: the pages nothing else opens, as tabs. Every other page is pushed onto
    /// the current tab's navigation stack.
    /// </summary>
    public class AppShell : Shell
    {
        public AppShell()
        {
            Items.Add(new TabBar
            {
                Items =
                {
                    new ShellContent { Title = "Trang chủ", ContentTemplate = new DataTemplate(CreateHome) },
                    new ShellContent { Title = "Tài khoản", ContentTemplate = new DataTemplate(typeof(AccountView)) },
                    new ShellContent { Title = "Thông báo", ContentTemplate = new DataTemplate(typeof(NotificationView)) },
                    new ShellContent { Title = "Tiền sử", ContentTemplate = new DataTemplate(typeof(MainView)) },
                }
            });
        }

        // MainView2 sets no BindingContext of its own, and Main2ViewModel loads only in InitList.
        static object CreateHome()
        {
            var viewModel = new Main2ViewModel();
            var page = new MainView2 { BindingContext = viewModel };
            page.Appearing += (sender, e) => viewModel.InitList();
            return page;
        }
    }
}
