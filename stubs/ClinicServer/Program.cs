// Stand-in for the clinic's server, which the HealthCare app calls and which is not here. Every call is
// a POST to one relay address (/internalMB/ExcutiveAPI) of {"url": "<module base><Controller>/<Action>?<query>",
// "json": "<inner JSON>"}; the modules behind it (ADM, OPD, SHC, CRM, PHA, FICO, LIS, IMG, XRAY, LAB, BIR)
// are told apart by Controller/Action. The reply {Code, Message, Status, Data: [JSON strings]} is computed
// from an in-memory copy of seed.json, which the calls change. The SMS that carries an OTP and the push
// notification are devices not here: they are printed on the console.
// Run: dotnet run --project stubs/ClinicServer -- --urls http://127.0.0.1:5080
using System.Globalization;
using System.Text.RegularExpressions;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

// Answers the app's relay calls from a JSON seed held in memory. Build wires one POST route to
// Clinic.Handle and one GET route to Clinic.Image, and Start runs the same build without blocking.
// Handle strips the scheme and host from the inner url, splits its query, and takes the user id
// from the second colon-separated part of the Authorization header. It then looks the path up in a
// case-insensitive route table, holding a lock on the shared document. Handlers read and change
// that document in place, so changes last only while the process runs. A body that is not valid
// JSON becomes a 400 Fail reply.
ClinicServer.Build(args, Path.Combine(AppContext.BaseDirectory, "seed.json"), null).Run();

public static class ClinicServer
{
    /// <summary>Builds and starts the server on url over a fresh copy of the seed file; devices
    /// receives the SMS and push lines (the console when null).</summary>
    public static WebApplication Start(string url, string seedPath, Action<string> devices = null)
    {
        var app = Build(new[] { "--urls", url }, seedPath, devices);
        app.Start();
        return app;
    }

    public static WebApplication Build(string[] args, string seedPath, Action<string> devices)
    {
        var builder = WebApplication.CreateBuilder(new WebApplicationOptions { Args = args, ContentRootPath = AppContext.BaseDirectory });
        builder.Logging.ClearProviders();
        var app = builder.Build();
        var clinic = new Clinic(File.ReadAllText(seedPath), devices ?? Console.WriteLine);
        app.MapPost("/internalMB/ExcutiveAPI", async (HttpContext ctx) =>
        {
            string body = await new StreamReader(ctx.Request.Body).ReadToEndAsync();
            string reply = clinic.Handle(body, ctx.Request.Headers.Authorization.ToString(), $"{ctx.Request.Scheme}://{ctx.Request.Host}");
            return Results.Content(reply, "application/json; charset=utf-8");
        });
        // Image links the app opens or loads as a URL (ECG picture, X-ray film)
        app.MapGet("/images/{id:int}", (int id) => clinic.Image(id));
        app.Lifetime.ApplicationStarted.Register(() => Console.WriteLine("Clinic server on " + string.Join(", ", app.Urls)));
        return app;
    }
}

class Clinic
{
    record Req(Dictionary<string, string> Query, JObject Json, string UserId, string Base);
    record Reply(int Code, string Message, string Status, List<string> Data);

    static readonly string[] Modules = { "OPD", "SHC", "CRM", "PHA", "FICO", "LIS", "IMG", "XRAY", "LAB", "BIR" };
    static readonly string[] BookingStatus = { "", "Mới Tạo", "Đã Xác Nhận", "Đã Thực Hiện", "Đã Hủy" };
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

    readonly JObject db;
    readonly Action<string> device;
    readonly Dictionary<string, Func<Req, Reply>> routes;
    readonly Dictionary<int, (string Code, DateTime Until, bool Confirmed)> otps = new();
    readonly Dictionary<int, (DateTime Day, int Count)> failures = new();

    public Clinic(string seed, Action<string> device)
    {
        db = Parse(seed);
        this.device = device;
        routes = new(StringComparer.OrdinalIgnoreCase)
        {
            // ADM
            ["Patients_Info/EventLoginMB"] = Login,
            ["Patients_Info/EventRegisterMB"] = Register,
            ["Patients_Info/EventSendOTPMB"] = r => PatientByPhone((string)r.Json["username"]) is JObject p ? Ok(SendOtp(p)) : Fail(204, "NotFound"),
            ["Patients_Info/ReSendOTPMB"] = ResendOtp,
            ["Patients_Info/ReSendNewOTPMB"] = ResendOtp,
            ["Patients_Info/ConfirmOTPMB"] = ConfirmOtp,
            ["Patients_Info/Event_ActiveMB"] = Activate,
            ["Patients_Info/CheckPatientInfoMB"] = r => PatientByPhone(r.Query.GetValueOrDefault("key")) is JObject p && (string)p["Status"] != "3" ? Ok(Public(p)) : Fail(204, "NotFound"),
            ["Patients_Info/GetByIdMB"] = r => PatientById(r.Query.GetValueOrDefault("key")) is JObject p ? Ok(Public(p)) : Fail(204, "NotFound"),
            ["Patients_Info/UpdateAvatarMB"] = UpdateAvatar,
            ["Patients_Info/UpdatePatientPasswordMB"] = ChangePassword,
            ["Patients_Info/Update_Info_PatientsMB"] = UpdateProfile,
            ["Patients_Info/EventPushNotificationsMB"] = Push,
            ["Family_Relationships_Type/Get_Dropdown_Family_Relationships_Type"] = r => Ok(Rows("relationshipTypes")),
            ["Family_Relationships/PutFamily_RelationshipsMB"] = AddFamily,
            ["Family_Relationships/Family_RelationshipsRemoveMB"] = RemoveFamily,
            ["Family_Relationships/GetFamilyRelationshipByPatientId"] = Family,
            ["History_Booking/PutListMB"] = PutHistoryBooking,
            // OPD
            ["Patients_Visit/GetBmiInfoByValue"] = BmiInfo,
            ["Patients_Info/Get_Patient_Info_ById"] = r => PatientByClient(r.Query.GetValueOrDefault("key")) is JObject p ? Ok(Opd(p)) : Fail(204, "NotFound"),
            ["Patients_Info/GetByPatientsCodeMB"] = r => Rows("patients").FirstOrDefault(p => (string)p["UserName"] == r.Query.GetValueOrDefault("key")) is JObject p ? Ok(Opd(p)) : Fail(204, "NotFound"),
            ["Patients_Info/UpdatePatient_HealthHistoryMB"] = UpdateHealthHistory,
            ["Medical_Card_Info/GetMedicalCardInfoByPatientCode"] = Cards,
            ["Medical_Card_Info/GetOldMedicalCard"] = r => Rows("cards").FirstOrDefault(c => (string)c["ID"] == r.Query.GetValueOrDefault("cardInfoId")) is JObject c ? Ok(Card(c)) : Fail(204, "NotFound"),
            ["Patients_Visit_Services/GetList_ByVisit"] = VisitServices,
            ["Patients_Visit_Services/GetPatientAndServiceKLLK"] = Conclusion,
            // SHC
            ["Booking_Info/PutListMB"] = PutBooking,
            ["Booking_Info/ChangeStatus_RemoveMB"] = CancelBooking,
            ["Booking_Info/Get_History_BookingMB"] = Bookings,
            ["Booking_Info_Relative/GetBy_IdBookingMB"] = BookingRelatives,
            ["Booking_Info/GetPublicDoctorList"] = r => Ok(Rows("doctors")),
            // CRM
            ["Labor_Contract_Package/GetPackageInfoByPackageCode"] = r => Ok(Rows("laborPackages").Where(x => string.Equals((string)x["PackageCode"], r.Query.GetValueOrDefault("packageCode"), StringComparison.OrdinalIgnoreCase))),
            // PHA
            ["Prescription/GetPrescriptionList_byphone"] = Prescriptions,
            ["Prescription/Get_Prescription_Info_By_List_ID"] = PrescriptionInfo,
            ["Prescription_Detail/GetDetailByInfoID"] = Drugs,
            // FICO
            ["Bill_Info/GetBillDetailWithMedicalCardList"] = r => BillLines(r.Query.GetValueOrDefault("cardInfoIdList")),
            ["InVoice_Payment/GetMedicalCardUseDetail"] = r => BillLines(r.Query.GetValueOrDefault("cardCode")),
            // LIS
            ["Patient_Visit_LIS/GetDataPrintResult4"] = r => Lis(r.Query.GetValueOrDefault("key"), false),
            ["Patient_Visit_LIS/GetDataPrintResult5"] = r => Lis(r.Query.GetValueOrDefault("key"), false),
            ["Patient_Visit_LIS/GetPatientInfoLis_DT_MB"] = r => Lis(r.Query.GetValueOrDefault("PatientVisitId"), true),
            // IMG
            ["IMG_Info_Detail/Get_ImageInfo_by_Array"] = ImagesByInfo,
            ["IMG_Info_Detail/GetByImgInfoId1"] = ImageLink,
            ["IMG_Info_Detail/GetImgDetailByVisitCode"] = VisitImages,
            // XRAY
            ["HistoryShare/GetList_ByVisit"] = Pacs,
            // LAB
            ["LAB_Result/SP_HIS_get_Result"] = LabResults,
            ["LAB_Result/GetListTestCode_MB"] = r => Ok(Rows("testCodes")),
            // BIR
            ["EventGroup/GetTableEventGroup_MB"] = r => Ok(Rows("newsGroups")),
            ["EventNew_Info/GetTableEventNewInfo_MB"] = r => Ok(Rows("news").OrderByDescending(n => (string)n["ActiveDate"])),
            ["Specialist_Info/GetTableSpecialist_MB"] = r => Ok(Rows("specialties")),
            ["PackageSale_Info/GetPackageSaleList"] = r => Ok(Rows("packages").Select(p => Without(p, "Banners"))),
            ["PackageSale_Info/GetPackageSaleBannerByPackageSaleIdMB"] = PackageBanners,
        };
    }

    public string Handle(string body, string authorization, string baseUrl)
    {
        Reply reply;
        try
        {
            var call = Parse(body);
            string url = (string)call["url"] ?? "";
            int scheme = url.IndexOf("://");
            if (scheme >= 0)
            {
                int slash = url.IndexOf('/', scheme + 3);
                url = slash < 0 ? "" : url[(slash + 1)..];
            }
            int q = url.IndexOf('?');
            var query = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            if (q >= 0)
                foreach (var pair in url[(q + 1)..].Split('&', StringSplitOptions.RemoveEmptyEntries))
                {
                    int eq = pair.IndexOf('=');
                    query[eq < 0 ? pair : pair[..eq]] = eq < 0 ? "" : Uri.UnescapeDataString(pair[(eq + 1)..]);
                }
            string path = q < 0 ? url : url[..q];
            string json = (string)call["json"];
            // "Basic Basic <db>:<UserId>:<UserName>:<project>:<db>": plain text, the user id is the second part
            var auth = authorization.Replace("Basic ", "").Split(':');
            var req = new Req(query, string.IsNullOrEmpty(json) ? new JObject() : Parse(json), auth.Length > 1 ? auth[1] : null, baseUrl);
            lock (db)
                reply = routes.TryGetValue(path, out var handler) ? handler(req) : Fail(404, "Không có đường dẫn " + path);
        }
        catch (JsonException ex)
        {
            reply = Fail(400, ex.Message);
        }
        return JsonConvert.SerializeObject(reply);
    }

    public IResult Image(int id)
    {
        string content;
        lock (db)
            content = (string)Rows("images").FirstOrDefault(i => (int)i["ID"] == id)?["Content"];
        if (content == null)
            return Results.NotFound();
        int comma = content.IndexOf(',');
        return Results.Bytes(Convert.FromBase64String(content[(comma + 1)..]), content[5..content.IndexOf(';')]);
    }

    // ---------- ADM: account ----------

    Reply Login(Req r)
    {
        var p = PatientByPhone((string)r.Json["username"]);
        if (p == null)
            return Fail(401, "NotFound");
        string status = (string)p["Status"];
        if (status == "2" || status == "3")
            return Fail(401, status);
        int id = (int)p["ID"];
        var fail = failures.GetValueOrDefault(id);
        if (fail.Day != DateTime.Today)
            fail = (DateTime.Today, 0);
        if (fail.Count > 5)
            return Fail(401, "Over");
        if ((string)p["PassWord"] != (string)r.Json["password"])
        {
            failures[id] = (fail.Day, fail.Count + 1);
            return Fail(401, fail.Count + 1 > 5 ? "Over" : "PasswordFail");
        }
        failures.Remove(id);
        // An account the clinic made is activated at its first login (the app then has a password set)
        if (status == "0")
            return new Reply(203, "NonAuthoritative", "Success", new() { new JObject { ["AccountInfo"] = Public(p) }.ToString(Formatting.None) });
        var apiInfo = new JObject
        {
            ["UserName"] = p["UserName"], ["UserId"] = id.ToString(), ["ProjectCode"] = p["ProjectCode"],
            ["List_Detail"] = new JArray(Modules.Select(m => new JObject { ["SystemCode"] = m, ["DatabaseInfo"] = m + "_DB" })),
        };
        var visits = Rows("visits").Where(v => (int)v["Patient"] == id).Select(v => new JObject
        {
            ["ID"] = v["ID"], ["ProjectCode"] = v["ProjectCode"], ["ClientVisit"] = v["ClientVisit"], ["Date"] = v["Date"],
            ["Patients_Name"] = p["FullName"], ["CodeVisitClient"] = v["CodeVisitClient"], ["IDVisitClient"] = v["IDVisitClient"],
            ["VisitTypeName"] = v["VisitTypeName"], ["Address"] = v["Address"], ["ImgCompany"] = v["ImgCompany"],
            ["Weight"] = v["Weight"], ["Height"] = v["Height"], ["BMI_Result"] = Bmi(v), ["Header"] = v["Header"],
            ["IDKey"] = v["CodeVisitClient"], ["URL"] = v["URL"],
        });
        return Ok(new JObject { ["AccountInfo"] = Public(p), ["List_ApiInfo"] = new JArray(apiInfo), ["HistoryVisit"] = new JArray(visits) });
    }

    Reply Register(Req r)
    {
        string phone = (string)r.Json["Phone"];
        if (phone == null || !Regex.IsMatch(phone, "^0[0-9]{9}$"))
            return Fail(400, "Số điện thoại không hợp lệ");
        var p = PatientByPhone(phone);
        if (p != null && (string)p["Status"] != "3")
            return Ok(new JArray(Public(p)), "HaveExit");
        if (p == null)
        {
            int client = Rows("patients").Max(x => (int?)x["IdPatitentsClient"] ?? 0) + 1;
            p = new JObject
            {
                ["ID"] = NextId("patients"), ["Phone"] = phone, ["UserName"] = "BN" + client.ToString("000000"), ["ProjectCode"] = "1",
                ["IdPatitentsClient"] = client.ToString(), ["Status"] = "3", ["CreateUser"] = "app", ["CreateDate"] = Now(), ["MedicalCard"] = 0,
            };
            Table("patients").Add(p);
        }
        return Ok(new JArray(SendOtp(p)));
    }

    JObject SendOtp(JObject p)
    {
        string code = Random.Shared.Next(0, 1000000).ToString("000000");
        otps[(int)p["ID"]] = (code, DateTime.Now.AddMinutes(5), false);
        device($"[SMS to {p["Phone"]}] Mã OTP của bạn là {code} (hiệu lực 5 phút)");
        return Public(p);
    }

    Reply ResendOtp(Req r) =>
        PatientById(r.Query.GetValueOrDefault("id")) is JObject p ? Ok(SendOtp(p), "Đã gửi lại mã OTP tới số điện thoại") : Fail(204, "NotFound");

    Reply ConfirmOtp(Req r)
    {
        var p = PatientById(r.Query.GetValueOrDefault("id"));
        if (p == null || !otps.TryGetValue((int)p["ID"], out var otp) || otp.Until < DateTime.Now || otp.Code != r.Query.GetValueOrDefault("otp"))
            return Fail(400, "Mã OTP không đúng hoặc đã hết hạn");
        otps[(int)p["ID"]] = (otp.Code, DateTime.Now.AddMinutes(10), true);
        return Ok(Public(p));
    }

    // Sets the password: after a confirmed OTP (register, forgot password), or at the first login of
    // an account the clinic made, with the password it was given
    Reply Activate(Req r)
    {
        var p = PatientByPhone((string)r.Json["UserName"]);
        string password = (string)r.Json["PassWord"];
        if (p == null)
            return Fail(204, "NotFound");
        bool confirmed = otps.TryGetValue((int)p["ID"], out var otp) && otp.Confirmed && otp.Until >= DateTime.Now;
        if (!confirmed && !((string)p["Status"] == "0" && (string)p["PassWord"] == password))
            return Fail(403, "Chưa xác thực mã OTP");
        if (string.IsNullOrEmpty(password) || password.Length < 6)
            return Fail(400, "Mật khẩu phải có ít nhất 6 ký tự");
        p["PassWord"] = password;
        p["Status"] = "1";
        otps.Remove((int)p["ID"]);
        return Ok(Public(p));
    }

    Reply ChangePassword(Req r)
    {
        var p = PatientById(r.Query.GetValueOrDefault("id"));
        string password = r.Query.GetValueOrDefault("password") ?? "";
        if (p == null)
            return Fail(204, "NotFound");
        if ((string)p["PassWord"] != r.Query.GetValueOrDefault("passwordold"))
            return new Reply(200, "Mật khẩu cũ không chính xác", "Fail", new());
        if (password.Length < 6)
            return new Reply(200, "Mật khẩu mới phải có ít nhất 6 ký tự", "Fail", new());
        p["PassWord"] = password;
        return Ok(Public(p));
    }

    Reply UpdateProfile(Req r)
    {
        var p = PatientById((string)r.Json["id"]);
        if (p == null)
            return Fail(204, "NotFound");
        string phone = (string)r.Json["phone"];
        if (!string.IsNullOrEmpty(phone) && PatientByPhone(phone) is JObject other && other != p)
            return Fail(400, "Số điện thoại đã được đăng ký");
        if (!string.IsNullOrEmpty(phone))
            p["Phone"] = phone;
        p["FullName"] = r.Json["fullName"];
        p["IDCard"] = r.Json["idCard"];
        p["IsuseDateCard"] = Iso((string)r.Json["isuseDateCard"], "dd/MM/yyyy");
        p["Birthday"] = Iso((string)r.Json["birthday"], "dd/MM/yyyy");
        p["Sex"] = r.Json["sex"];
        p["Address"] = r.Json["address"];
        p["Email"] = r.Json["email"];
        return Ok(Public(p));
    }

    Reply UpdateAvatar(Req r)
    {
        var p = PatientById((string)r.Json["id"]);
        string avatar = (string)r.Json["Avatar"];
        if (p == null)
            return Fail(204, "NotFound");
        if (avatar == null || !Regex.IsMatch(avatar, "^data:image/[a-z]+;base64,[A-Za-z0-9+/]+=*$"))
            return Fail(400, "Ảnh không hợp lệ");
        p["Avatar"] = avatar;
        return Ok(Public(p));
    }

    Reply Push(Req r)
    {
        string token = r.Query.GetValueOrDefault("deviceToken");
        if (string.IsNullOrEmpty(token))
            return Fail(400, "Thiếu mã thiết bị");
        device($"[Push to device {token}] Phòng khám: Bạn có thông báo mới");
        return Ok(new JObject { ["deviceToken"] = token });
    }

    // ---------- ADM: family members ----------

    Reply Family(Req r) =>
        Ok(Rows("family").Where(f => (string)f["Patients_Info_Main"] == r.Query.GetValueOrDefault("patientID")).Select(f =>
        {
            var o = (JObject)f.DeepClone();
            o["RelationshipType"] = Rows("relationshipTypes").FirstOrDefault(t => (string)t["id"] == (string)f["Family_Relationships_TypeID"])?["text"];
            return o;
        }));

    Reply AddFamily(Req r)
    {
        var j = r.Json;
        string main = (string)j["Patients_Info_Main"], sub = (string)j["Patients_Info_Sub"];
        if (PatientByClient(main) == null || !Rows("relationshipTypes").Any(t => (string)t["id"] == (string)j["Family_Relationships_TypeID"]))
            return Fail(400, "Fail");
        if (main == sub || Rows("family").Any(f => (string)f["Patients_Info_Main"] == main && sub != "0" && (string)f["Patients_Info_Sub"] == sub))
            return Fail(400, "HaveExit");
        var rec = new JObject { ["ID"] = NextId("family"), ["CreateDate"] = Now() };
        foreach (var f in new[] { "Patients_Info_Main", "Patients_Info_Sub", "Family_Relationships_TypeID", "FullName", "Birthday", "IDCard", "Phone", "Sex", "CreateUser" })
            rec[f] = j[f];
        Table("family").Add(rec);
        return Ok(rec);
    }

    Reply RemoveFamily(Req r)
    {
        var rec = Rows("family").FirstOrDefault(f => (string)f["ID"] == r.Query.GetValueOrDefault("id"));
        if (rec == null)
            return Fail(204, "NotFound");
        if ((string)PatientByClient((string)rec["Patients_Info_Main"])?["UserName"] != r.Query.GetValueOrDefault("removeUser"))
            return Fail(403, "Fail");
        rec.Remove();
        return Ok(rec);
    }

    // ---------- SHC and ADM: bookings ----------

    Reply PutBooking(Req r)
    {
        var info = r.Json["info"] as JObject;
        var user = PatientById(r.UserId) ?? PatientByPhone((string)info?["Phone"]);
        if (info == null || user == null)
            return Fail(1, "Không tìm thấy thông tin bệnh nhân");
        // "2024-3-5 09:30:00" from the booking page, "2024 - 3 - 7 9:30 AM" from the doctor page
        string text = Regex.Replace((string)info["BookingTime"] ?? "", @"\s*-\s*", "-");
        if (!DateTime.TryParseExact(text, new[] { "yyyy-M-d H:mm:ss", "yyyy-M-d H:mm", "yyyy-M-d h:mm tt", "yyyy-M-d h:mm:ss tt" }, Inv, DateTimeStyles.None, out var time))
            return Fail(1, "Thời gian hẹn không hợp lệ");
        if ((int?)info["Visit_TypeID"] == 1 && !Rows("laborPackages").Any(x => (string)x["PackageCode"] == (string)info["PackageCode"]))
            return Fail(1, "Mã gói khám không tồn tại");
        int.TryParse((string)info["ID"], out int id);
        var b = Rows("bookings").FirstOrDefault(x => (int)x["ID"] == id && (string)x["User_BookingID"] == (string)user["ID"]);
        if (id > 0 && b == null)
            return Fail(1, "Không tìm thấy lịch hẹn");
        if (b != null && (int)b["Booking_StatusID"] >= 3)
            return Fail(1, "Lịch hẹn đã thực hiện hoặc đã hủy");
        if (b == null)
        {
            b = new JObject { ["ID"] = NextId("bookings"), ["User_BookingID"] = user["ID"], ["CreateDate"] = Now(), ["Relatives"] = new JArray() };
            Table("bookings").Add(b);
        }
        foreach (var f in new[] { "Visit_TypeID", "Type", "DescriptionHealth", "RequestNote", "PackageCode", "Company_InfoID" })
            b[f] = info[f];
        b["BookingTime"] = time.ToString("yyyy-MM-ddTHH:mm:ss");
        b["Booking_StatusID"] = (int?)info["Booking_StatusID"] is int status && status > 0 ? status : 1;
        foreach (var rel in (r.Json["list"] as JArray ?? new JArray()).OfType<JObject>())
        {
            rel["Booking_InfoID"] = (string)b["ID"];
            rel["ID"] = NextId(Rows("bookings").SelectMany(x => x["Relatives"]));
            ((JArray)b["Relatives"]).Add(rel);
        }
        return Ok(new JObject
        {
            ["ID"] = b["ID"], ["Booking_ResourceID"] = (int?)info["Booking_ResourceID"] ?? 2, ["User_BookingID"] = user["ID"], ["FullName"] = user["FullName"],
            ["Relatives"] = ((JArray)b["Relatives"]).Count > 0, ["Visit_TypeID"] = b["Visit_TypeID"], ["DescriptionHealth"] = b["DescriptionHealth"],
            ["RequestNote"] = b["RequestNote"], ["BookingTime"] = b["BookingTime"], ["Booking_StatusID"] = b["Booking_StatusID"],
            ["CreateUser"] = user["UserName"], ["CreateDate"] = b["CreateDate"],
        });
    }

    Reply PutHistoryBooking(Req r)
    {
        var j = r.Json;
        if (!Rows("bookings").Any(b => (string)b["ID"] == (string)j["IDBookingClient"]))
            return Fail(1, "Không tìm thấy lịch hẹn");
        // One history entry per booking: a changed booking updates its entry
        var h = Rows("historyBookings").FirstOrDefault(x => ((int?)j["ID"] ?? 0) > 0 ? (int)x["ID"] == (int)j["ID"] : (string)x["IDBookingClient"] == (string)j["IDBookingClient"]);
        if (h == null)
        {
            h = new JObject { ["ID"] = NextId("historyBookings") };
            Table("historyBookings").Add(h);
        }
        foreach (var p in j.Properties().Where(p => p.Name != "ID"))
            h[p.Name] = p.Value;
        return Ok(h);
    }

    Reply Bookings(Req r) =>
        Ok(Rows("bookings").Where(b => (string)b["User_BookingID"] == r.Query.GetValueOrDefault("key")).OrderByDescending(b => (int)b["ID"]).Select(b =>
        {
            var time = DateTime.Parse((string)b["BookingTime"], Inv);
            int status = (int)b["Booking_StatusID"];
            return new JObject
            {
                ["ID"] = b["ID"], ["FullName"] = PatientById((string)b["User_BookingID"])?["FullName"],
                ["Relatives"] = ((JArray)b["Relatives"]).Count > 0 ? "true" : "false", ["Visit_TypeID"] = b["Visit_TypeID"],
                ["CreateDate"] = DateTime.Parse((string)b["CreateDate"], Inv).ToString("yyyy-MM-dd HH:mm:ss"), ["VisitName"] = VisitName(b),
                ["BookingTime"] = time.ToString("dd/MM/yyyy hh:mm tt", Inv), ["DescriptionHealth"] = b["DescriptionHealth"],
                ["RequestNote"] = b["RequestNote"], ["Booking_StatusID"] = status, ["BookingStatus"] = BookingStatus[status],
            };
        }));

    static string VisitName(JToken b) => ((int?)b["Visit_TypeID"], (string)b["Type"]) switch
    {
        (1, _) => "Gói Khám Công Ty",
        (5, _) => "Khám Theo Bác Sĩ",
        (6, "5") => "Gói Khám Khách Lẻ",
        (6, "7") => "Khám & Tư Vấn",
        _ => "Khám Bệnh",
    };

    Reply CancelBooking(Req r)
    {
        var b = Rows("bookings").FirstOrDefault(x => (string)x["ID"] == r.Query.GetValueOrDefault("Id"));
        if (b == null)
            return new Reply(200, "NotFound", "Fail", new());
        if ((string)b["User_BookingID"] != r.UserId || (int)b["Booking_StatusID"] >= 3)
            return Fail(1, "Không thể hủy lịch hẹn này");
        b["Booking_StatusID"] = 4;
        foreach (var h in Rows("historyBookings").Where(h => (string)h["IDBookingClient"] == (string)b["ID"]))
        {
            h["Booking_StatusID"] = 4;
            h["Status"] = BookingStatus[4];
        }
        return Ok(Without(b, "Relatives"), "Đã hủy lịch hẹn");
    }

    // Each element is a JSON array holding one relative; "[]" when there is none
    Reply BookingRelatives(Req r)
    {
        var rels = Rows("bookings").FirstOrDefault(b => (string)b["ID"] == r.Query.GetValueOrDefault("key"))?["Relatives"]?.Select(x => new JArray(x)).ToList();
        return Ok(rels?.Count > 0 ? rels : new List<JArray> { new JArray() });
    }

    // ---------- OPD: patient, BMI, cards, visits ----------

    Reply BmiInfo(Req r)
    {
        if (!double.TryParse(r.Query.GetValueOrDefault("bmivalue"), NumberStyles.Float, Inv, out double bmi))
            return Fail(204, "NotFound");
        var row = Rows("bmiInfo").FirstOrDefault(x => (double)x["Min"] <= bmi && bmi < (double)x["Max"]);
        return row == null ? Fail(204, "NotFound") : Ok(Without(row, "Min", "Max"));
    }

    Reply UpdateHealthHistory(Req r)
    {
        var p = PatientByClient((string)r.Json["ID"]);
        if (p == null)
            return Fail(204, "NotFound");
        foreach (var f in new[] { "DrugAllergy", "Prehistoric", "HepatitisB", "HepatitisC", "Tuberculosis", "Surgery", "HIV" })
            p[f] = r.Json[f];
        return Ok(Opd(p));
    }

    Reply Cards(Req r)
    {
        var cards = Rows("cards").Where(c => (string)c["PatientCode"] == r.Query.GetValueOrDefault("patientcode")).Select(Card).ToList();
        return cards.Count > 0 ? Ok(cards) : Fail(204, "NotFound");
    }

    JObject Card(JObject c)
    {
        var owner = Rows("patients").FirstOrDefault(p => (string)p["UserName"] == (string)c["PatientCode"]);
        double used = Rows("bills").Where(b => (string)b["Card"] == (string)c["Code"]).Sum(BillTotal);
        var o = (JObject)c.DeepClone();
        if (DateTime.ParseExact((string)c["ExpirationDate"], "dd/MM/yyyy", Inv) < DateTime.Today)
            o["StatusID"] = "3";
        o["CardStatusName"] = (string)o["StatusID"] switch { "1" => "Chưa Kích Hoạt", "2" => "Đã Kích Hoạt", _ => "Đã Hết Hạn" };
        o["Patients_InfoID"] = (string)owner?["ID"];
        o["FullName"] = owner?["FullName"];
        o["Phone"] = owner?["Phone"];
        o["TotalUsed"] = used.ToString(Inv);
        o["ValueUse"] = ((double)c["ValuePrice"] - used).ToString(Inv);
        return o;
    }

    Reply VisitServices(Req r)
    {
        var v = Rows("visits").FirstOrDefault(x => (string)x["IDVisitClient"] == r.Query.GetValueOrDefault("id_visit"));
        if (v == null)
            return Fail(204, "NotFound");
        // every field as text: the app copies them with ToString()
        return Ok(v["Services"].Select((s, n) =>
        {
            var o = new JObject();
            foreach (var f in ServiceFields)
                o[f] = (string)s[f] ?? "";
            o["Patients_VisitID"] = v["IDVisitClient"];
            o["OrderView"] = (n + 1).ToString();
            return o;
        }));
    }

    static readonly string[] ServiceFields =
    {
        "ID", "Healthy_Type", "Symptoms", "Advice", "ServicesName", "ServicesCode", "Visit_Services_TypeID", "GroupViewName", "GroupViewID",
        "Services_Type", "Doctor_Request", "RequestDate", "DateStart", "Normal", "Doctor_PerformedID", "Medical_SecretaryID", "Services_InfoID",
        "ClientSpecialist", "GroupCode", "HealthyTypeID", "CreateUser", "GroupViewCode", "AdvicePlus", "ConcludePlus",
    };

    // The closing of a visit: one row a service, each carrying the visit header
    Reply Conclusion(Req r)
    {
        var v = Rows("visits").FirstOrDefault(x => (string)x["IDVisitClient"] == r.Query.GetValueOrDefault("visitidlist"));
        if (v?["Conclusion"] is not JObject c)
            return Ok(Enumerable.Empty<JToken>());
        var p = PatientById((string)v["Patient"]);
        var head = (JObject)c.DeepClone();
        head["VisitCode"] = v["CodeVisitClient"];
        head["VisitID"] = int.Parse((string)v["IDVisitClient"]);
        head["PatientsID"] = p["ID"];
        head["FullName"] = p["FullName"];
        head["Gender"] = p["Sex"];
        head["Birthday"] = DateText(p["Birthday"]);
        head["Address"] = p["Address"];
        head["Phone"] = p["Phone"];
        var rows = v["Services"].Select(s =>
        {
            var o = (JObject)head.DeepClone();
            o["Code"] = s["ID"];
            o["Name"] = s["ServicesName"];
            o["Normal"] = s["Normal"];
            o["ConcludePlus"] = s["ConcludePlus"] ?? s["Result"];
            o["AdvicePlus"] = s["AdvicePlus"];
            return o;
        }).ToList();
        return Ok(rows.Count > 0 ? rows : new List<JObject> { head });
    }

    // ---------- LIS, IMG, XRAY, LAB: results of a visit's services ----------

    (JObject Visit, JObject Service) Service(string id)
    {
        foreach (var v in Rows("visits"))
            if (v["Services"].FirstOrDefault(s => (string)s["ID"] == id) is JObject s)
                return (v, s);
        return (null, null);
    }

    // Ultrasound and ECG result of one service; forEcg gives the ECG page's typed form
    Reply Lis(string id, bool forEcg)
    {
        var (v, s) = Service(id);
        if (s == null)
            return Fail(204, "NotFound");
        var p = PatientById((string)v["Patient"]);
        bool done = s["Result"] != null;
        var o = new JObject
        {
            ["ID"] = int.Parse((string)s["ID"]), ["ServicesName"] = s["ServicesName"], ["Patients_VisitID"] = int.Parse((string)v["IDVisitClient"]),
            ["VisitCode"] = v["CodeVisitClient"], ["FullName"] = p["FullName"], ["Birthday"] = DateText(p["Birthday"]),
            ["Sex_InfoID"] = (string)p["Sex"] == "Nam" ? 1 : 2, ["Address"] = p["Address"], ["IDCard"] = p["IDCard"],
            ["Services_InfoID"] = (int?)s["Services_InfoID"] ?? 0, ["CompanyName"] = v["ClientVisit"], ["DoctorName"] = s["Doctor_PerformedID"],
            ["Doctor_Performed"] = s["Doctor_PerformedID"], ["Result"] = s["Result"], ["Conclude"] = s["Result"], ["Content"] = s["Content"],
            ["Normal"] = forEcg ? (string)s["Normal"] == "true" : done ? s["Normal"] : null,
            ["IMG_InfoID"] = forEcg ? (int?)s["IMG_InfoID"] ?? 0 : s["IMG_InfoID"],
        };
        return Ok(o);
    }

    Reply ImagesByInfo(Req r)
    {
        var ids = (r.Query.GetValueOrDefault("ArrayIMG_Info") ?? "").Split(',', StringSplitOptions.TrimEntries);
        var images = Rows("images").Where(i => ids.Contains((string)i["IMG_InfoID"])).ToList();
        return Ok(images.Select(i => new JObject { ["Count"] = images.Count, ["ID"] = i["ID"], ["IMG_InfoID"] = i["IMG_InfoID"], ["Content"] = i["Content"] }));
    }

    // The ECG page loads this Content as an image URL
    Reply ImageLink(Req r)
    {
        var i = Rows("images").FirstOrDefault(x => (string)x["IMG_InfoID"] == r.Query.GetValueOrDefault("key"));
        return i == null ? Fail(204, "NotFound") : Ok(new JObject { ["ID"] = i["ID"], ["IMG_InfoID"] = i["IMG_InfoID"], ["Content"] = $"{r.Base}/images/{i["ID"]}" });
    }

    Reply VisitImages(Req r)
    {
        string code = r.Query.GetValueOrDefault("visitcode");
        var v = Rows("visits").FirstOrDefault(x => (string)x["CodeVisitClient"] == code);
        return Ok(Rows("images").Where(i => code != null && (string)i["VisitCode"] == code).Select(i => new JObject
        {
            ["ID"] = i["ID"], ["VisitCode"] = code, ["PatientName"] = PatientById((string)v?["Patient"])?["FullName"], ["Note"] = i["Note"],
            ["CreateDate"] = i["CreateDate"], ["CreateUser"] = i["CreateUser"], ["Content"] = i["Content"],
        }));
    }

    // X-ray results of a service, with a link to view the film
    Reply Pacs(Req r)
    {
        var (v, s) = Service(r.Query.GetValueOrDefault("visit_code"));
        if (s?["Result"] == null)
            return Ok(Enumerable.Empty<JToken>());
        var image = Rows("images").FirstOrDefault(i => (string)i["IMG_InfoID"] == (string)s["IMG_InfoID"]);
        return Ok(new JObject
        {
            ["ID"] = int.Parse((string)s["ID"]), ["Url"] = image == null ? null : $"{r.Base}/images/{image["ID"]}",
            ["FullName"] = PatientById((string)v["Patient"])["FullName"], ["VisitCode"] = v["CodeVisitClient"], ["Name"] = s["ServicesName"],
            ["Code"] = s["ID"], ["Symptoms"] = s["Symptoms"], ["Conclude"] = s["Result"], ["Normal"] = s["Normal"], ["DateResult"] = s["RequestDate"],
        });
    }

    Reply LabResults(Req r)
    {
        var v = Rows("visits").FirstOrDefault(x => (string)x["CodeVisitClient"] == r.Query.GetValueOrDefault("visitCode"));
        var p = v == null ? null : PatientById((string)v["Patient"]);
        return Ok((v?["Lab"] ?? new JArray()).Select((l, n) =>
        {
            var o = (JObject)l.DeepClone();
            o["Seq"] = (n + 1).ToString();
            o["PID"] = p["UserName"];
            o["Pname"] = p["FullName"];
            o["DateOrder"] = v["Date"];
            o["Resulttime"] = v["Date"];
            return o;
        }));
    }

    // ---------- PHA, FICO ----------

    Reply Prescriptions(Req r)
    {
        var p = PatientByPhone(r.Query.GetValueOrDefault("keyword"));
        return Ok(Rows("prescriptions").Where(x => p != null && (int)x["Patient"] == (int)p["ID"]).Select(x => new JObject
        {
            ["ID"] = x["ID"], ["DoctorFullName"] = x["DoctorName"], ["CreateDate"] = x["CreateDate"], ["Result"] = x["Result"], ["ICD_Other"] = x["ICD_Other"],
        }));
    }

    // p_ids is a JSON list of ids; the one Data element is a JSON array
    Reply PrescriptionInfo(Req r)
    {
        var ids = JArray.Parse(r.Query.GetValueOrDefault("p_ids") ?? "[]").Select(i => (int)i).ToList();
        var list = Rows("prescriptions").Where(x => ids.Contains((int)x["ID"])).Select((x, n) =>
        {
            var o = Without(x, "Drugs", "Result", "ICD_Other", "Patient");
            var p = PatientById((string)x["Patient"]);
            o["STT"] = n + 1;
            o["FullName"] = p["FullName"];
            o["Phone"] = p["Phone"];
            o["Patients_InfoID"] = (string)p["ID"];
            o["CreateUser"] = x["DoctorName"];
            return o;
        });
        return Ok(new JArray(list));
    }

    Reply Drugs(Req r)
    {
        var x = Rows("prescriptions").FirstOrDefault(p => (string)p["ID"] == r.Query.GetValueOrDefault("key"));
        return Ok((x?["Drugs"] ?? new JArray()).Select((d, n) =>
        {
            var o = (JObject)d.DeepClone();
            o["STT"] = (n + 1).ToString();
            o["PrescriptionID"] = (string)x["ID"];
            return o;
        }));
    }

    // One row a service line of the bills paid with the card(s); ValueUse is the bill's total
    Reply BillLines(string codes)
    {
        var cards = (codes ?? "").Split(',', StringSplitOptions.TrimEntries);
        return Ok(Rows("bills").Where(b => cards.Contains((string)b["Card"])).SelectMany(b =>
        {
            string code = (string)b["Card"];
            var owner = Rows("patients").FirstOrDefault(p => (string)p["UserName"] == (string)Rows("cards").First(c => (string)c["Code"] == code)["PatientCode"]);
            return b["Lines"].Select(l => new JObject
            {
                ["BillID"] = b["BillID"], ["BillCode"] = b["BillCode"], ["DateBill"] = b["DateBill"], ["FullName"] = owner?["FullName"],
                ["ValueUse"] = BillTotal(b), ["ProductName"] = l["ProductName"], ["AffterDiscount"] = l["AffterDiscount"], ["Amount"] = l["Amount"],
                ["IntoMoney"] = LineTotal(l).ToString(Inv),
            });
        }));
    }

    static double LineTotal(JToken l) => double.Parse((string)l["AffterDiscount"], Inv) * double.Parse((string)l["Amount"], Inv);
    static double BillTotal(JToken b) => b["Lines"].Sum(LineTotal);

    // ---------- BIR ----------

    Reply PackageBanners(Req r)
    {
        string id = r.Query.GetValueOrDefault("packageSaleId");
        var package = Rows("packages").FirstOrDefault(p => (string)p["ID"] == id);
        return Ok((package?["Banners"] ?? new JArray()).Select((c, n) => new JObject { ["ID"] = n + 1, ["PackageSale_InfoID"] = id, ["Content"] = c }));
    }

    // ---------- helpers ----------

    JArray Table(string name) => (JArray)db[name];
    IEnumerable<JObject> Rows(string name) => Table(name).Cast<JObject>();
    int NextId(string table) => NextId(Rows(table));
    static int NextId(IEnumerable<JToken> rows) => rows.Select(x => (int)x["ID"]).DefaultIfEmpty(0).Max() + 1;
    JObject PatientById(string id) => Rows("patients").FirstOrDefault(p => id != null && (string)p["ID"] == id);
    JObject PatientByPhone(string phone) => Rows("patients").FirstOrDefault(p => phone != null && (string)p["Phone"] == phone);
    JObject PatientByClient(string id) => Rows("patients").FirstOrDefault(p => id != null && (string)p["IdPatitentsClient"] == id);

    static JObject Public(JObject p) => Without(p, "PassWord");

    static JObject Without(JObject o, params string[] fields)
    {
        var c = (JObject)o.DeepClone();
        foreach (var f in fields)
            c.Remove(f);
        return c;
    }

    // The patient as the OPD module holds it: its id is the ADM record's IdPatitentsClient
    static JObject Opd(JObject p)
    {
        var o = new JObject
        {
            ["ID"] = (int?)p["IdPatitentsClient"], ["ID_OPD"] = p["IdPatitentsClient"], ["PatientsCode"] = p["UserName"], ["FullName"] = p["FullName"],
            ["Birthday"] = p["Birthday"], ["IDCard"] = p["IDCard"], ["IsuseDateCard"] = p["IsuseDateCard"], ["Phone"] = p["Phone"], ["Email"] = p["Email"],
            ["Address"] = p["Address"], ["Sex_InfoID"] = (string)p["Sex"] == "Nam" ? 1 : 2, ["DrugAllergy"] = p["DrugAllergy"], ["Prehistoric"] = p["Prehistoric"],
        };
        foreach (var f in new[] { "HepatitisB", "HepatitisC", "Tuberculosis", "Surgery", "HIV" })
            o[f] = (string)p[f] switch { "true" => true, "false" => false, _ => null };
        return o;
    }

    static string Bmi(JToken v) =>
        double.TryParse((string)v["Weight"], NumberStyles.Float, Inv, out double w) && double.TryParse((string)v["Height"], NumberStyles.Float, Inv, out double h) && h > 0
            ? Math.Round(w / (h / 100 * h / 100), 1).ToString(Inv) : null;

    static string Now() => DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss");

    static string Iso(string text, string format) =>
        DateTime.TryParseExact(text, format, Inv, DateTimeStyles.None, out var d) ? d.ToString("yyyy-MM-ddTHH:mm:ss") : null;

    static string DateText(JToken iso) => iso?.Type == JTokenType.String ? DateTime.Parse((string)iso, Inv).ToString("dd/MM/yyyy") : "";

    static JObject Parse(string text) => JsonConvert.DeserializeObject<JObject>(text, new JsonSerializerSettings { DateParseHandling = DateParseHandling.None });

    static Reply Ok(JToken item, string message = "Success") => Ok(new[] { item }, message);

    static Reply Ok(IEnumerable<JToken> items, string message = "Success") =>
        new(200, message, "Success", items.Select(i => i.ToString(Formatting.None)).ToList());

    static Reply Fail(int code, string message) => new(code, message, "Fail", null);
}
