/*
 * Supplies the intro screen's slides and the two commands that leave it. The four slides are fixed
 * in code and wrapped in an ObservableCollection. Both commands replace the app's main page
 * instead of pushing onto navigation, so there is no back step to the intro.
 */
using HealthCare.Models;
using HealthCare.ViewModels;
using HealthCare.Views.Login;
using System.Collections.ObjectModel;
using System.Windows.Input;

namespace HealthCare.ViewModels.Intro
{
    public class IntroScreenViewModel : BaseViewModel
    {
        IList<Intros> intros;
        public ObservableCollection<Intros> IntroList { get; private set; }
        public IntroScreenViewModel()
        {
            intros = new List<Intros>();
            intros.Add(new Intros { lottiefile = "dotnetbot.json", title = "lottie 1", images = "intro1.jpg" });
            intros.Add(new Intros { lottiefile = "dotnetbot.json", title = "lottie 2", images = "intro2.jpg" });
            intros.Add(new Intros { lottiefile = "dotnetbot.json", title = "lottie 3", images = "intro3.jpg" });
            intros.Add(new Intros { lottiefile = "dotnetbot.json", title = "lottie 4", images = "intro4.jpg" });
            // The ObservableCollection copies the items of intros here, so later changes to intros
            // do not reach IntroList.
            IntroList = new ObservableCollection<Intros>(intros);
        }

        /// <summary>
        /// Each read of this property, and of RegisterCommand, creates a new Command instance.
        /// </summary>
        public ICommand LoginCommand
        {
            get => new Command(async () =>
            {
                Application.Current.MainPage = new LoginView();
            });
        }
        public ICommand RegisterCommand
        {
            get => new Command(async () =>
            {
                Application.Current.MainPage = new RegisterView(false, true);
            });
        }
    }
}
