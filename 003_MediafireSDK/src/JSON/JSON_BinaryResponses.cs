/*
 * Response<T> wraps every reply, so the top-level response object lands in its response property.
 * JSON_Error applies that wrapper to an error payload holding the message text, a numeric error
 * code and a result status enum.
 */
using Newtonsoft.Json;
using System;

namespace MediafireSDK.JSON
{
    public class Response<TResult>
    {
        public TResult response { get; set; }
    }

    public class JSON_Error : Response<JSON_ErrorResponse>
    {
    }
    public class JSON_ErrorResponse
    {
        /// <summary>
        /// Message
        /// </summary>
        [JsonProperty("message")]
        public string _ErrorMessage { get; set; }

        /// <summary>
        /// Error Code
        /// </summary>
        [JsonProperty("error")]
        public Int32 _ErrorCode { get; set; }

        /// <summary>
        /// Status
        /// </summary>
        [JsonProperty("result")]
        public Utilitiez.StatusJSONEnum _Status { get; set; }
    }

}
