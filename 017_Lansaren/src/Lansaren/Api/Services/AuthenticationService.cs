/*
 * Gets Azure AD access tokens with either a password grant or a refresh-token grant, keeps them,
 * and stamps later API requests with the bearer token. LoginAsync and RefreshAsync each build a
 * POST through CreateAzureRequest, add their grant parameters, and pass it to
 * MakeAzureRequestAsync. That method turns the HTTP status into either stored credentials or an
 * AuthenticationError. A successful LoginAsync must come before RefreshAsync or
 * CreateAuthenticatedRequestOnResource, since both read the stored credentials.
 */
using System;
using System.Net;
using System.Threading.Tasks;
using Lansaren.Api.Services.Interfaces;
using Lansaren.Data.Entities;
using RestSharp;
using Serilog;
using Newtonsoft.Json;

namespace Lansaren.Api.Services
{
    /// <summary>
    /// Microsoft Azure AD authentication based on API Key and API Secret
    /// </summary>
    public class AuthenticationService : IAuthenticationService
    {
        private readonly ILogger _logger;
        private readonly IRestClient _restClient;

        private BadRequestError _authenticationError;
        public BadRequestError AuthenticationError { get { return _authenticationError; } set { _authenticationError = value; } }

        private AccessToken _credentials;
        /// <summary>
        /// True only when a token object is held and its Token is non-empty, so a cleared service
        /// or a failed login reports false.
        /// </summary>
        public bool IsAuthenticated { get { return _credentials != null && !String.IsNullOrEmpty(_credentials.Token); } }

        public AuthenticationService(IRestClient restClient, ILogger logger = null)
        {
            _restClient = restClient;
            // Without an injected logger, the global Serilog logger is used.
            _logger = logger ?? Log.Logger;
        }

        /// <summary>
        /// password authentication on Azure AD
        /// </summary>
        /// <returns>Access Token or Authentication Error</returns>
        public async Task LoginAsync(string username, string password)
        {
            _logger.Verbose("Login Async");

            // Both arguments are checked before any state changes or network call, so invalid
            // input leaves earlier credentials in place.
            if (String.IsNullOrEmpty(username))
            {
                _logger.ForContext("username", username).Error("Argument Exception");
                throw new ArgumentException("Argument Exception", "username");
            }
            _logger.Verbose("username not null or empty");

            if (String.IsNullOrEmpty(password))
            {
                _logger.ForContext("password", password).Error("Argument Exception");
                throw new ArgumentException("Argument Exception", "password");
            }
            _logger.Verbose("password not null or empty");

            // Dropping old credentials first means a failed login leaves IsAuthenticated false
            // instead of keeping a previous session's token.
            _credentials = null;

            _logger.Information("Requesting api token from Azure");

            var request = CreateAzureRequest();
            request.AddParameter("grant_type", "password");
            request.AddParameter("username", username);
            request.AddParameter("password", password);

            await MakeAzureRequestAsync(request);
        }

        /// <summary>
        /// use Azure refresh token processing to request new access token
        /// </summary>
        /// <returns>Access Token or Authentication Error</returns>
        public async Task RefreshAsync()
        {
            _logger.Information("Refresh API Token");

            // Needs a refresh token from an earlier successful request. Unlike LoginAsync,
            // credentials are not cleared here, so a failed refresh keeps the previous token until
            // ClearCredentials is called.
            if (_credentials == null || String.IsNullOrEmpty(_credentials.RefreshToken))
            {
                throw new ArgumentException("Argument Exception", "Refresh Token");
            }

            var request = CreateAzureRequest();
            request.AddParameter("grant_type", "refresh_token");
            request.AddParameter("refresh_token", _credentials.RefreshToken);

            await MakeAzureRequestAsync(request);
        }

        /// <summary>
        /// create authenticated request on resource based on method and url
        /// </summary>
        public IRestRequest CreateAuthenticatedRequestOnResource(Method verb, string resource)
        {

            _logger.Information("Formatting {Verb} request on {Resource}", verb, resource);

            var request = new RestRequest(resource, verb);
            // Reads _credentials without a check, so callers need IsAuthenticated to be true
            // first; with no credentials this line throws NullReferenceException.
            request.AddHeader("Authorization", "Bearer " + _credentials.Token);

            return request;
        }

        /// <summary>
        /// clear credentials due to expired or request error to prevent authenticated access with the previous credentials
        /// </summary>
        public void ClearCredentials()
        {
            _credentials = null;
            this.AuthenticationError = null;
        }

        #region "Internal Helper Methods"
        private async Task MakeAzureRequestAsync(IRestRequest request)
        {
            _logger.Information("Making the request to Azure end point");
            var response = await _restClient.ExecuteAsync<AccessToken>(request);

            // Only 200 stores credentials. Every other status sets AuthenticationError and leaves
            // _credentials unchanged.
            switch (response.StatusCode)
            {
                case HttpStatusCode.OK:
                    _credentials = JsonConvert.DeserializeObject<AccessToken>(response.Content);
                    break;

                case HttpStatusCode.BadRequest:
                case HttpStatusCode.Unauthorized:
                    // 400 and 401 replies carry a JSON error body. Underscores in its description
                    // become spaces, so "invalid_grant" becomes "invalid grant".
                    this.AuthenticationError = JsonConvert.DeserializeObject<BadRequestError>(response.Content);
                    this.AuthenticationError.ErrorDescription = this.AuthenticationError.ErrorDescription.Replace('_', ' ');
                    _logger.Error("AuthenticationError: {AuthenticationError}", AuthenticationError);
                    break;

                case HttpStatusCode.ServiceUnavailable:
                    // 503 and unlisted statuses get a fixed description instead of parsing the
                    // body, which may not be the expected JSON.
                    this.AuthenticationError = new BadRequestError() { ErrorDescription = "Azure Service Unavailable" };
                    _logger.Error("AuthenticationError: {AuthenticationError}", AuthenticationError);
                    break;
                default:
                    this.AuthenticationError = new BadRequestError() { ErrorDescription = "Unknown HTTP Status Code In Response" };
                    _logger.Error("AuthenticationError: {AuthenticationError}", AuthenticationError);
                    break;
            }
        }

        private IRestRequest CreateAzureRequest()
        {
            _logger.Information("Creating Azure AD request");

            // Every token call posts form parameters to the configured token URL; clearing
            // Parameters ensures only the client and grant values added afterwards are sent.
            var request = new RestRequest(LansarenService.AccessTokenUrl, Method.POST);
            request.Parameters.Clear();
            request.AddParameter("client_id", "<client-id>");
            request.AddParameter("client_secret", LansarenService.ApiSecret);

            // The scope parameter is sent only when LansarenService.ApiScope is configured
            // (non-empty).
            if (!string.IsNullOrEmpty(LansarenService.ApiScope))
            {
                request.AddParameter("scope", "<scope>");
            }

            return request;
        }
        #endregion
    }
}
