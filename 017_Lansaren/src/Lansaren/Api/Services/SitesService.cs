/*
 * Fetches one site or all sites from the Lansaren REST API. Each call builds a URI from
 * LansarenService constants and gets an authenticated GET request from the authentication service.
 * It runs the request on the injected client and parses the body into Site objects with Json.NET.
 * A failed status or unparseable body is logged. It then yields null for a single site, or an
 * empty list for all sites.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Threading.Tasks;
using Lansaren.Api.Services.Interfaces;
using Lansaren.Data.Entities;
using Newtonsoft.Json;
using RestSharp;
using Serilog;

namespace Lansaren.Api.Services
{
    public class SitesService : BaseService, ISitesService
    {
        private readonly IRestClient _client;
        private readonly IAuthenticationService _authenticationService;
        private readonly ILogger _logger;

        public SitesService(IRestClient client, IAuthenticationService authenticationService, ILogger logger = null)
        {
            _client = client;
            _authenticationService = authenticationService;
            // Falls back to Serilog's static global logger when none is injected.
            _logger = logger ?? Log.Logger;
        }

        public async Task<Site> GetSiteAsync(int siteId)
        {
            _logger.ForContext("@siteId", siteId).Information("Get Site by ID");

            string uri = null;
            // With siteId 42 the URI is ApiUrl, then SitesUri, then "/42".
            uri = $"{LansarenService.ApiUrl}{LansarenService.SitesUri}/{siteId}";
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.GET, uri);

            // Only the raw response is used from this call; Content is parsed again below.
            var response = await _client.ExecuteAsync<Site>(request);

            _logger.Information("Lansaren.Api.SitesService.GetSiteAsync respstatus={respstatus}", response.StatusDescription);
            var deserialized = GetFirstFromJsonResponse(response);

            return deserialized;
        }

        public async Task<ICollection<Site>> GetSitesAsync()
        {
            _logger.Information("Get Sites");

            var uri = $"{LansarenService.ApiUrl}{LansarenService.SitesUri}";

            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.GET, uri);

            var response = await _client.ExecuteAsync<ICollection<Site>>(request);

            _logger.Information("Lansaren.Api.SitesService.GetSitesAsync respstatus={respstatus}", response.StatusDescription);
            var deserialized = GetRecordsFromJsonResponse(response);

            return deserialized;
        }

        /// <summary>
        /// Returns null for a non-200 status, a body that fails to parse, or a null Content.
        /// Callers can tell these cases apart only through the logs.
        /// </summary>
        private Site GetFirstFromJsonResponse(IRestResponse response)
        {
            Site result = null;

            // Any status other than 200 counts as failure, including other 2xx codes.
            if (response.StatusCode != HttpStatusCode.OK)
            {
                _logger.Information(NotOkayMessage);
                return result;
            }

            // JSON errors and a null Content are swallowed, so they reach the null-result branch
            // below.
            try { result = JsonConvert.DeserializeObject<Site>(response.Content); } catch (JsonException) { } catch (ArgumentNullException) { }

            if (result != null)
            {
                _logger.Debug("Json object deserialized as {@Ring}", result);
                return result;
            }

            _logger.Information(IncorrectDataMessage);
            // The whole response is logged only at Debug level, to help diagnose bad payloads.
            _logger.Debug(MoreInfoMessage, response);
            return null;
        }

        /// <summary>
        /// Follows the same steps as GetFirstFromJsonResponse, but every failure path returns an
        /// empty list instead of null, so callers can iterate the result without a null check.
        /// </summary>
        private ICollection<Site> GetRecordsFromJsonResponse(IRestResponse response)
        {
            if (response.StatusCode != HttpStatusCode.OK)
            {
                _logger.Information(NotOkayEmptyListMessage);
                return new List<Site>();
            }

            ICollection<Site> result = null;
            try { result = JsonConvert.DeserializeObject<ICollection<Site>>(response.Content); } catch (JsonException) { } catch (ArgumentNullException) { }

            if (result != null)
            {
                _logger.Debug("Json object deserialized as {@Ring}", result);
                return result;
            }

            _logger.Information(IncorrectDataMessage);
            _logger.Debug(MoreInfoMessage, response);
            return new List<Site>();
        }
    }
}
