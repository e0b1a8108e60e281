/*
 * Wraps the remote API for rings, their holes and ring images. Each public method builds a URL
 * from LansarenService constants, gets an authenticated request for that verb and URL from the
 * authentication service, runs it through the injected REST client, and turns the response into a
 * result. Reads and creates go through private helpers that check one expected status code,
 * deserialize the JSON body, and return null on any mismatch. Updates, deletes and image calls
 * return true only when the status equals one specific code, and that code differs per call. The
 * constructor is the only required first step.
 */
using Lansaren.Api.Services.Interfaces;
using System.Collections.Generic;
using Lansaren.Data.Entities;
using System;
using System.Net;
using System.Threading.Tasks;
using Newtonsoft.Json;
using RestSharp;
using Serilog;
using calmeZo.Utilities.Extensions;

namespace Lansaren.Api.Services
{
    /// <inheritdoc cref="IRingsService"/>
    public class RingsService : BaseService, IRingsService
    {
        /// <summary>
        /// The injected client that executes every request; it is not created or disposed here.
        /// </summary>
        private readonly IRestClient _restClient;
        /// <summary>
        /// Builds each request with authentication already attached, so no method constructs a
        /// RestRequest directly.
        /// </summary>
        private readonly IAuthenticationService _authenticationService;
        private readonly ILogger _logger;
        private static readonly object LockObject = new object(); // Object For Locking

        /// <summary>
        /// Main Lansaren Api implementation of Rings management
        /// </summary>
        /// <param name="restClient"><inheritdoc cref="IRestClient"/></param>
        /// <param name="authenticationService"><inheritdoc cref="IAuthenticationService"/></param>
        /// <param name="logger"><inheritdoc cref="ILogger"/></param>
        public RingsService(IRestClient restClient, IAuthenticationService authenticationService, ILogger logger = null)
        {
            _restClient = restClient;
            _authenticationService = authenticationService;
            // Falls back to Serilog's global Log.Logger when none is passed, so _logger is
            // non-null from here on.
            _logger = logger ?? Log.Logger;
        }

        #region IRingsService Implementation

        /// <inheritdoc />
        public async Task<Ring> GetRingAsync(int ringId)
        {
            _logger.ForContext(nameof(ringId), ringId).Information("Get ring {ringId} being called.");

            // Parts are joined with no added slash between ApiUrl and RingsUri, so those constants
            // carry their own separators; ringId 7 gives "{ApiUrl}{RingsUri}/7".
            var url = $"{LansarenService.ApiUrl}{LansarenService.RingsUri}/{ringId}";
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.GET, url);
            // ConfigureAwait(false) lets the rest of the method continue without returning to the
            // caller's synchronization context.
            var response = await _restClient.ExecuteAsync(request).ConfigureAwait(false);
            // Yields null instead of throwing when the status is not 200 or the body deserializes
            // to null, so callers must check for null.
            var ring = ProcessGetRingResponse(response);

            return ring;
        }

        /// <inheritdoc />
        public async Task<Ring> PostRingAsync(Ring ring)
        {
            _logger.ForContext(nameof(ring), ring).Information("Post ring being called.");

            var url = $"{LansarenService.ApiUrl}{LansarenService.RingsUri}";
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.POST, url);
            // The whole ring is serialized as the JSON request body.
            request.AddJsonBody(ring);
            var response = await _restClient.ExecuteAsync(request).ConfigureAwait(false);
            // Only 201 Created counts as success here; even a 200 leads to null.
            var addedRing = ProcessPostRingResponse(response);

            return addedRing;
        }

        /// <inheritdoc />
        public async Task<bool> PutRingAsync(Ring ring)
        {
            _logger.ForContext(nameof(ring), ring).Information("Put ring being called.");

            // The ring's Id selects the resource, so a null ring throws before any request is
            // sent.
            var url = $"{LansarenService.ApiUrl}{LansarenService.RingsUri}/{ring.Id}";
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.PUT, url);
            request.AddJsonBody(ring);
            var response = await _restClient.ExecuteAsync(request).ConfigureAwait(false);
            // Only 204 No Content counts as success; a 200 with a body returns false.
            var actual = response.StatusCode == HttpStatusCode.NoContent;

            return actual;
        }

        /// <inheritdoc />
        public async Task<bool> UploadRingImageAsync(int siteId, string driveName, string ringName, string imagePath)
        {
            _logger.ForContext(nameof(siteId), siteId)
                .ForContext(nameof(driveName), driveName)
                .ForContext(nameof(ringName), ringName)
                .ForContext(nameof(imagePath), imagePath)
                .Information("Upload ring image being called.");

            // Values are inserted without URL encoding; siteId 3, driveName "d", ringName "r" give
            // "{ApiUrl}{DrivesUri}/3/d/r".
            var url = $"{LansarenService.ApiUrl}{LansarenService.DrivesUri}/{siteId}/{driveName}/{ringName}";
            _logger.Information(url);
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.POST, url);
            // The file at imagePath is attached as the multipart form field named "file".
            request.AddFile("file", imagePath);
            var response = await _restClient.ExecuteAsync(request).ConfigureAwait(false);
            _logger.Information("Response received.");
            _logger.Information("{@RestSharp.IRestResponse}", response);
            // Success here means 200 OK, unlike the update call, which expects 204.
            var actual = response.StatusCode == HttpStatusCode.OK;

            return actual;
        }

        /// <inheritdoc />
        public async Task<bool> RemoveRingImageAsync(int ringId)
        {
            _logger.ForContext(nameof(ringId), ringId).Information("Remove ring image being called.");

            var url = $"{LansarenService.ApiUrl}{LansarenService.RingsUri}/{ringId}";
            // Sends a POST with no body to the ring's own URL, and it succeeds only on 204.
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.POST, url);
            var response = await _restClient.ExecuteAsync(request).ConfigureAwait(false);
            var actual = response.StatusCode == HttpStatusCode.NoContent;

            return actual;
        }

        /// <inheritdoc />
        public async Task<bool> DeleteRingAsync(Ring ring)
        {
            _logger.ForContext(nameof(ring), ring).Information("Delete ring {@Ring} being called.");

            var url = $"{LansarenService.ApiUrl}{LansarenService.RingsUri}/{ring.Id}";
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.DELETE, url);
            var response = await _restClient.ExecuteAsync(request).ConfigureAwait(false);
            // Delete treats 200 OK as success, while PUT requires 204.
            var actual = response.StatusCode == HttpStatusCode.OK;

            return actual;
        }

        /// <inheritdoc />
        public async Task<ICollection<Hole>> GetRingHolesAsync(int ringId)
        {
            _logger.ForContext(nameof(ringId), ringId).Information("Get {@Ring} Ring's holes being called.");

            // HolesUri follows the id directly, so for ringId 7 the URL is
            // "{ApiUrl}{RingsUri}/7{HolesUri}" and HolesUri supplies its own separator.
            var url = $"{LansarenService.ApiUrl}{LansarenService.RingsUri}/{ringId}{LansarenService.HolesUri}";
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.GET, url);
            var response = await _restClient.ExecuteAsync(request).ConfigureAwait(false);
            var ringHoles = ProcessGetRingHolesResponse(response);
            
            return ringHoles;
        }

        #endregion
        #region Private Helper Methods

        /// <summary>
        /// First checks the status, then deserializes, then checks for null. Empty content or a
        /// literal "null" body yields null, and malformed JSON throws a JsonException that is not
        /// caught here and reaches the caller.
        /// </summary>
        private Ring ProcessGetRingResponse(IRestResponse response)
        {
            if (response.StatusCode != HttpStatusCode.OK)
            {
                _logger.Information("Unexpected response status code.");
                return null;
            }

            var actual = JsonConvert.DeserializeObject<Ring>(response.Content);
            if (actual == null)
            {
                _logger.Information("Unable to deserialize the response content.");
                // The full response is written only at debug level, to help diagnose bodies that
                // don't map to a Ring.
                _logger.Debug("{@Response}", response);
                return null;
            }

            _logger.Debug("{@Ring}", actual);

            return actual;
        }

        /// <summary>
        /// Works like the single-ring helper, but for a list; a body of "[]" gives an empty
        /// collection rather than null, so a ring with no holes is not reported as a failure.
        /// </summary>
        private ICollection<Hole> ProcessGetRingHolesResponse(IRestResponse response)
        {
            if (response.StatusCode != HttpStatusCode.OK)
            {
                _logger.Information("Unexpected response status code.");
                return null;
            }

            // Newtonsoft fills the ICollection<Hole> interface with a concrete List<Hole>.
            var actual = JsonConvert.DeserializeObject<ICollection<Hole>>(response.Content);
            if (actual == null)
            {
                _logger.Information("Unable to deserialize the response content.");
                _logger.Debug("{@Response}", response);
                return null;
            }

            _logger.Debug("{@Holes}", actual);

            return actual;
        }

        /// <summary>
        /// Differs from the GET helper only in expecting 201 Created as the sole success status.
        /// </summary>
        private Ring ProcessPostRingResponse(IRestResponse response)
        {
            if (response.StatusCode != HttpStatusCode.Created)
            {
                _logger.Information("Unexpected response status code.");
                return null;
            }

            var actual = JsonConvert.DeserializeObject<Ring>(response.Content);
            if (actual == null)
            {
                _logger.Information("Unable to deserialize the response content.");
                _logger.Debug("{@Response}", response);
                return null;
            }

            _logger.Debug("{@Ring}", actual);

            return actual;
        }
        #endregion
    }
}
