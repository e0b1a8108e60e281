using System.Net;

namespace calmeZo.Licensing.Api.Services
{
    /// <summary>
    /// Tells of the status of a request that failed on the network (the delegate was not among the
    /// sources; ApiService raises it with the failure's status).
    /// </summary>
    public delegate void RestRequestStatusEventEventHandler(WebExceptionStatus status);
}
