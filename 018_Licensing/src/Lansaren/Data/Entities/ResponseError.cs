namespace Lansaren.Data.Entities
{
    ///<summary>Common format class for JSON error response</summary>
    public class ResponseError 
    {
        /// <summary>
        /// Short message for the failure; Details holds any longer explanation and may be null.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("error")]
        public string Error { get; set; }
        [Newtonsoft.Json.JsonProperty("details")]
        public string Details { get; set; }
    }
}
