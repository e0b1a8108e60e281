using System.Threading.Tasks;
using Lansaren.Data.Entities;
using RestSharp;

namespace Lansaren.Api.Services.Interfaces
{
    /// <summary>
    /// Signs in to the drilling-data service and makes the requests that carry its token.
    /// </summary>
    public interface IAuthenticationService
    {
        BadRequestError AuthenticationError { get; set; }

        bool IsAuthenticated { get; }

        Task LoginAsync(string username, string password);

        Task RefreshAsync();

        IRestRequest CreateAuthenticatedRequestOnResource(Method verb, string resource);

        void ClearCredentials();
    }
}
