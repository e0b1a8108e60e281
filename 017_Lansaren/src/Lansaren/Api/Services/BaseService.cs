namespace Lansaren.Api.Services
{
    /// <summary>
    /// API Service base class
    /// </summary>
    public class BaseService
    {
        // The log lines that the services share when a reply can't be used.
        protected const string NotOkayMessage = "Unexpected response status code.";
        protected const string NotOkayEmptyListMessage = "Unexpected response status code, returning an empty list.";
        protected const string IncorrectDataMessage = "Unable to deserialize the response content.";
        protected const string MoreInfoMessage = "{@Response}";
    }
}
