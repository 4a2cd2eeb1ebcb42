namespace HealthCare.Services
{
    public static class CodeApi
    {
        public enum Codes
        {
            /// <summary>
            /// Để thông báo cho trình khách (client) rằng yêu cầu đã thành công.
            /// </summary>
            Ok = 200,

            /// <summary>
            /// Khi client gửi một yêu cầu POST đến server, phản hồi với mã 201 Created
            /// có thể được trả về để thông báo rằng dữ liệu đã được tạo thành công.
            /// </summary>
            Success = 201,

            /// <summary>
            /// Trả về trong trường hợp xảy ra lỗi trong quá trình xử lý yêu cầu.
            /// </summary>
            Error = 202,

            /// <summary>
            /// Server chấp nhận yêu cầu (request) từ client nhưng vẫn chưa biết là có tìm đúng dữ liệu hay không.
            /// </summary>
            New = 203,

            /// <summary>
            /// Thực hiện và trả về khi nội dung trả về rỗng, nhưng không có dữ liệu để gửi lại.
            /// </summary>
            Done = 204,

            Off = 205,

            NoContent = 204,
            NotFound = 404,

            Accepted = 202
        }
    }
}
