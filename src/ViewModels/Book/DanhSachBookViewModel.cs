/*
 * A view model that lists the user's saved relatives, loaded from BookService, and deletes one
 * when the user asks. Get_Data runs once when the view model is built and again after each delete,
 * so the list always reflects the service. Both loading and deleting need internet access; without
 * it a snackbar is shown and nothing changes.
 */
using CommunityToolkit.Maui.Alerts;
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.Services.Book;
using Microsoft.Maui.Networking;
using System.Windows.Input;

namespace HealthCare.ViewModels.Book;

public class DanhSachBookViewModel:BaseViewModel
{
    private IList<Info_Nguoi_Than> list_info_family;
    public IList<Info_Nguoi_Than> List_Info_Family
    {
        get => list_info_family;
        set => SetProperty(ref list_info_family, value);
    }

    public ICommand CheckAnswerCommand { get; private set; }
    public ICommand BackCommand { get; set; }

    private BookService bookService=new BookService();

    /// <summary>
    /// Get_Data is async void and is not awaited, so the list fills in later; its assignment to
    /// List_Info_Family notifies the view then.
    /// </summary>
    public DanhSachBookViewModel(string id_book)
    {
        Get_Data();
        // The command parameter is expected to be the tapped Info_Nguoi_Than; any other value, or
        // null, is ignored.
        CheckAnswerCommand = new Command(async (e) =>
        {
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
            else
            {
               var data=e as Info_Nguoi_Than;
                if(data is not null)
                {
                   // The delete is awaited before reloading, so the refreshed list no longer holds
                   // the removed row.
                   await bookService.Delete_Item_Info_Family(data.Id_Table);
                    Get_Data();
                }
                
         }
            
            
        });

        BackCommand = new Command(async () =>
        {
            await Application.Current.MainPage.Navigation.PopAsync();
        });
    }


     /// <summary>
     /// Each call makes a fresh BookService and replaces List_Info_Family with a new list instead
     /// of editing it in place.
     /// </summary>
     public async void Get_Data()
    {
      if(Connectivity.Current.NetworkAccess !=NetworkAccess.Internet)
            await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
        else
        {
            bookService = new BookService();
            var data = await bookService.Get_List_Data_Info_Family();
 
                var _data=new List<Info_Nguoi_Than>();
                List_Info_Family = new List<Info_Nguoi_Than>();

                List_Info_Family.Clear();


                // If the service returns null or an empty list, List_Info_Family stays the empty
                // list assigned above and the view shows no entries.
                if(data is not null&&data.Count>0)
                {
                    if(List_Info_Family.Count!=0)
                        List_Info_Family.Clear();
                    foreach(var c in data)
                    {
                        _data.Add(new Info_Nguoi_Than()
                        {
                            Id_Table=c.id_table,
                            Id=c.id,
                            birthday=c.birthday!="--"?c.birthday:DateTime.Now.ToString(),
                            fullName=c.fullName,
                            gender=c.gender,
                            note=c.note,
                            phone=c.phone,


                        });
                    }
                    // Assigning the whole list goes through SetProperty and raises change
                    // notification; adding items to the existing IList would not.
                    List_Info_Family=_data;
                }
                    
                
            
        }
      
    }
}
