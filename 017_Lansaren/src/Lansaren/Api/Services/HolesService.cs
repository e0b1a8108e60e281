using Lansaren.Api.Services.Interfaces;
using Newtonsoft.Json;
using RestSharp;
using System.Net;
using Lansaren.Api.Services;
using Serilog;
using Lansaren.Data.Entities;
using calmeZo.Utilities.Logging;
using System.Threading.Tasks;

namespace Lansaren.Api.Services
{
    /// <summary>
    /// Fetches single hole records from the drilling service; every failure path ends in a null
    /// result instead of an exception.
    /// </summary>
    public class HolesService : IHolesService
    {
        /// <summary>
        /// Rest client
        /// </summary>
        readonly IRestClient restClient;

        /// <summary>
        /// Authentication service.
        /// </summary>
        private readonly IAuthenticationService authenticationService;

        /// <summary>
        /// Log instance.
        /// </summary>
        private readonly ILogger logger;

        public HolesService(IRestClient restClient, IAuthenticationService authenticationService, ILogger logger = null)
        {
            this.restClient = restClient;
            this.authenticationService = authenticationService;
            this.logger = logger ?? Log.Logger;
        }

        /// <summary>
        /// Gets a hole.
        /// </summary>
        /// <param name="holeId">The hole identifier.</param>
        /// <returns>The hole.</returns>
        public async Task<Hole> GetHoleAsync(int holeId)
        {
            this.logger.ForContext("HoleId", holeId).Information("Gets the hole.");

            var url = string.Concat(LansarenService.ApiUrl, LansarenService.HolesUri, "/", holeId);
            var request = this.authenticationService.CreateAuthenticatedRequestOnResource(Method.GET, url);
            // A failed transport also arrives here as a response, and its non-OK status sends it
            // down the null path below.
            var response = await this.restClient.ExecuteAsync(request);

            return this.MapResponseToHole(response);
        }

        /// <summary>
        /// Maps the response to hole identifier.
        /// </summary>
        /// <param name="response">The response.</param>
        /// <returns>The hole.</returns>
        private Hole MapResponseToHole(IRestResponse response)
        {
            // Only 200 counts as success; any other status, including other 2xx codes, returns
            // null.
            if (response.StatusCode != HttpStatusCode.OK)
            {
                logger.Information("An unexpected using the API occurs. Status code was {StatusCode}");
                return null;
            }

            // A body of "null", an empty or a malformed body gives null and is handled below.
            Hole holeInformation = null;
            try { holeInformation = JsonConvert.DeserializeObject<Hole>(response.Content); } catch (JsonException) { }
            if (holeInformation == null)
            {
                this.logger.Information("Parse error to rest model returned a not null object.");
                logger.Debug("Error to parse {response}", response);

                return null;
            }

            logger.Debug("Hole not empty {hole}", holeInformation);

            return holeInformation;

        }
    }
}
