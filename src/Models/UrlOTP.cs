/*
 * Endpoints of an SMS OTP service: a token endpoint and an OTP send endpoint, each in a plain-HTTP
 * sandbox form and a live HTTPS form, plus a configuration page.
 */
namespace Models
{
    public static class UrlOTP
    {
        public const string UrlConfig = "https://developer.sms.fpt.net/";

        public const string UrlGetToken = "http://sandbox.sms.fpt.net/oauth2/token";
        public const string UrlGetTokenLive = "https://app.sms.fpt.net/oauth2/token";


        public const string UrlSendOTP = "http://sandbox.sms.fpt.net/api/push-brandname-otp";
        public const string UrlSendOTPLive = "https://app.sms.fpt.net/api/push-brandname-otp";
    }
}
