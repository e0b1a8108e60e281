/*
 * Wraps the web service's drive endpoints. Each public method logs its intent, builds a URL from
 * the LansarenService constants, gets an authenticated RestSharp request from the authentication
 * service, awaits it on the shared rest client and turns the response into a result. Reads go
 * through private helpers that check the status code and deserialize the JSON body with
 * Newtonsoft; on a bad status or a null body they return null or an empty list instead of
 * throwing. Writes report success as a bool taken from the status code alone. Create-or-update
 * chains a second GET to fetch the stored drive, and a static constructor validates a hardware
 * license before the type is first used.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Net;
using System.Threading.Tasks;
using App.Licensing;
using Lansaren.Api.Services.Interfaces;
using Lansaren.Data.Entities;
using Newtonsoft.Json;
using RestSharp;
using Serilog;

namespace Lansaren.Api.Services
{
    /// <summary>
    /// Consumes all "drives" provided by the Lansaren web service.
    /// </summary>
    [LicenseProvider(typeof(HardwareLicenseProvider))]
#pragma warning disable 618
    public class DriveService : BaseService, IDriveService
#pragma warning restore 618
    {
        #region fields
        // The rest client
        private readonly IRestClient _restClient;
        /// <summary>
        /// Supplies each request with authentication already applied; no method here adds
        /// credentials itself.
        /// </summary>
        private readonly IAuthenticationService _authenticationService;
        private readonly ILogger _logger;
        #endregion

        #region constructors
        static DriveService()
        {
            // Runs once, before the first instance or static member is used. If Validate throws a
            // LicenseException here, the runtime wraps it in a TypeInitializationException, and
            // the type stays unusable for the rest of the process.
            LicenseManager.Validate(typeof(DriveService));
        }

        /// <summary>
        /// Dependencies are stored as given; only the logger is optional.
        /// </summary>
        public DriveService(IRestClient restClient, IAuthenticationService authenticationService, ILogger logger = null)
        {
            _restClient = restClient;
            _authenticationService = authenticationService;
            // Falls back to Serilog's static Log.Logger, so logging works without injection but
            // goes wherever that global logger is configured.
            _logger = logger ?? Log.Logger;
        }
        #endregion

        #region properties
        #endregion

        #region methods
        /// <inheritdoc />
        public async Task<ICollection<Drive>> GetDrivesAsync(int siteId)
        {
            // ForContext attaches SiteId to this one event only; the later "web request finished"
            // event uses the plain logger and carries no site id.
            _logger.ForContext("SiteId", siteId).Information("getting list of all drives at a site");

            // create the request
            var url = $"{LansarenService.ApiUrl}{LansarenService.SitesUri}/{siteId}{LansarenService.DrivesUri}";
            // With siteId 7, the URL is ApiUrl + SitesUri + "/7" + DrivesUri, which nests the
            // drive list under its site.
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.GET, url);

            // make the request
            var response = await _restClient.ExecuteAsync(request);
            _logger.Information("web request finished: {status}", response.StatusDescription);

            // Never returns null: a non-200 status or a null body becomes an empty list.
            return ProcessResponseForGetDrives(response);
        }

        /// <inheritdoc />
        public async Task<Drive> GetDriveAsync(int driveId)
        {
            _logger.ForContext("DriveId", driveId).Information("getting drive");
            // create the request
            var url = $"{LansarenService.ApiUrl}{LansarenService.DrivesUri}/{driveId}";
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.GET, url);

            // make the request
            var response = await _restClient.ExecuteAsync(request);
            _logger.Information("web request finished: {status}", response.StatusDescription);

            // Yields null when the status is not 200 or the body deserializes to null, so callers
            // must check before use.
            return ProcessResponseForGetDrive(response);
        }

        /// <inheritdoc />
        public async Task<ICollection<Ring>> GetDriveRingsAsync(int driveId)
        {
            _logger.ForContext("DriveId", driveId).Information("getting list of all rings on drive");

            // create the request
            var url = $"{LansarenService.ApiUrl}{LansarenService.DrivesUri}/{driveId}{LansarenService.RingsUri}";
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.GET, url);

            // make the request
            var response = await _restClient.ExecuteAsync(request);
            _logger.Information("web request finished: {status}", response.StatusDescription);

            // Like the drive list, this returns an empty collection rather than null on failure.
            return ProcessResponseForGetDriveRings(response);
        }


        /// <inheritdoc />
        public async Task<ICollection<Ring>> GetAvailableDriveRingsAsync(int driveId)
        {
            _logger.ForContext("DriveId", driveId).Information("getting list of all unassigned rings from a drive including pegs and pins");

            // create the request
            var url = $"{LansarenService.ApiUrl}{LansarenService.DrivesUri}/{driveId}";
            // Same URL as GetDriveAsync; the body here is parsed as a ring collection rather than
            // as a drive.
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.GET, url);

            // make the request
            var response = await _restClient.ExecuteAsync(request);
            _logger.Information("web request finished: {status}", response.StatusDescription);

            return ProcessResponseForGetDriveRings(response);
        }

        /// <inheritdoc />
        public async Task<Drive> GetDriveExpandedAsync(int driveId)
        {
            _logger.ForContext("DriveId", driveId).Information("getting expanded drive");

            // create the request
            var url = $"{LansarenService.ApiUrl}{LansarenService.DrivesUri}/{driveId}";
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.GET, url);

            // make the request
            var response = await _restClient.ExecuteAsync(request);
            _logger.Information("web request finished: {status}", response.StatusDescription);

            // Shares the single-drive helper, so failure again yields null.
            return ProcessResponseForGetDrive(response);
        }

        /// <inheritdoc />
        public async Task<Drive> PostDriveAsync(Drive drive)
        {
            _logger.ForContext("Drive", drive).Information("creating a new drive");

            // create the request
            var url = $"{LansarenService.ApiUrl}{LansarenService.DrivesUri}";
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.POST, url);
            // AddJsonBody lets RestSharp serialize the drive, unlike the create-or-update path,
            // which serializes with Newtonsoft itself.
            request.AddJsonBody(drive);

            // make the request
            var response = await _restClient.ExecuteAsync(request);
            _logger.Information("web request finished: {status}", response.StatusDescription);

            // Only 201 Created counts as success here; any other status yields null.
            return ProcessResponseForPostDrive(response);
        }

        /// <inheritdoc />
        public async Task<bool> PutDriveAsync(Drive drive)
        {
            _logger.ForContext("Drive", drive).Information("updating a drive");

            // create the request
            var url = $"{LansarenService.ApiUrl}{LansarenService.DrivesUri}/{drive.Id}";
            // The target resource comes from drive.Id, so the drive must carry the id of an
            // existing drive. A null drive throws at the URL line before any request is sent.
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.PUT, url);
            request.AddJsonBody(drive);

            // make the request
            var response = await _restClient.ExecuteAsync(request);
            _logger.Information("web request finished: {status}", response.StatusDescription);

            // Only 204 No Content counts as success; a 200 with a body yields false.
            return response.StatusCode == HttpStatusCode.NoContent;
        }

        /// <inheritdoc />
        public async Task<CreateOrUpdateDriveResponse> PutCreateOrUpdateDriveAsync(Drive drive)
        {
            _logger.ForContext("Drive", drive).Information("creating or updating a drive");

            // create the request
            var url = $"{LansarenService.ApiUrl}{LansarenService.DrivesUri}{"/create-or-update"}";
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.PUT, url);
            // Serialized here with Newtonsoft, indented, then added as a raw body parameter whose
            // name serves as the content type, so the JSON follows Newtonsoft's settings and
            // attributes.
            var bodyText = JsonConvert.SerializeObject(drive, Formatting.Indented);
            request.AddParameter("application/json", bodyText, ParameterType.RequestBody);

            // make the request
            var response = await _restClient.ExecuteAsync(request);
            _logger.Information("web request finished: {status}", response.StatusDescription);

            // drive.Id is passed along so the helper can re-read the stored drive after the server
            // reports a change.
            return await ProcessResponseForPutCreateOrUpdateDriveAsync(response, drive.Id);
        }

        /// <inheritdoc />
        public async Task<bool> DeleteDriveAsync(int driveId)
        {
            _logger.ForContext("DriveId", driveId).Information("deleting a drive");

            // create the request
            var url = $"{LansarenService.ApiUrl}{LansarenService.DrivesUri}/{driveId}";
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.DELETE, url);

            // make the request
            var response = await _restClient.ExecuteAsync(request);
            _logger.Information("web request finished: {status}", response.StatusDescription);

            // Only 200 OK counts as success; a 204 from the server yields false.
            return response.StatusCode == HttpStatusCode.OK;
        }

        /// <inheritdoc />
        public async Task<bool> SetDriveArchiveAsync(int driveId, bool archive)
        {
            _logger.ForContext("DriveId", driveId).ForContext("Archive", archive).Information("setting drive archive value");

            // create the request
            var url = $"{LansarenService.ApiUrl}{LansarenService.DrivesUri}/{driveId}/{archive}";
            // With driveId 5 and archive true the path ends in "/5/True", since bool formats as
            // True or False; the flag travels in the path and the request has no body.
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.PUT, url);

            // make the request
            var response = await _restClient.ExecuteAsync(request);
            _logger.Information("web request finished: {status}", response.StatusDescription);

            return response.StatusCode == HttpStatusCode.OK;
        }

        /// <inheritdoc />
        public async Task<string> ExportDriveAsCsvAsync(int driveId)
        {
            _logger.ForContext("DriveId", driveId).Information("Export drive as CSV");

            // create the request
            var url = $"{LansarenService.ApiUrl}{LansarenService.DrivesUri}/{driveId}";
            var request = _authenticationService.CreateAuthenticatedRequestOnResource(Method.GET, url);

            // make the request
            var response = await _restClient.ExecuteAsync(request);
            _logger.Information("web request finished: {status}", response.StatusDescription);
            // Returns the raw response body unparsed and without a status check, so an error body
            // comes back the same way as a successful one.
            return response.Content;
        }
        #endregion

        #region event handlers
        #endregion

        #region helpers
        /// <summary>
        /// Maps three outcomes of create-or-update. A 201 means the body is the new drive. A 200
        /// means the body is a summary of additions, changes and errors, or null when nothing
        /// changed. Any other status yields null.
        /// </summary>
        private async Task<CreateOrUpdateDriveResponse> ProcessResponseForPutCreateOrUpdateDriveAsync(IRestResponse response, int driveId)
        {
            CreateOrUpdateDriveResponse responseObject; 
            if (response.StatusCode == HttpStatusCode.Created)
            {
                var drive = JsonConvert.DeserializeObject<Drive>(response.Content);
                _logger.Information("drive created");
                _logger.Debug("service returning {drive}", drive);
                // Only Drive is set; the summary fields keep their defaults for a newly created
                // drive.
                responseObject = new CreateOrUpdateDriveResponse(){Drive = drive};
            }
            else if (response.StatusCode == HttpStatusCode.OK)
            {
                var fullResponse = JsonConvert.DeserializeObject<CreateOrUpdateDriveResponse>(response.Content);
                _logger.Information("drive created or updated");
                if (fullResponse == null)
                {
                    responseObject = new CreateOrUpdateDriveResponse
                    {
                        // this version indicates no data changed - drive wasn't created or updated
                        // retrieve the drive (it exists)
                        Drive = await GetDriveAsync(driveId)
                    };
                }
                else
                {
                    // this version either created or updated a drive
                    _logger.Information("additions: {additions}", fullResponse.Additions);
                    _logger.Information("changes: {changes}", fullResponse.Changes);
                    // Each reported error is logged at Information level and does not change the
                    // outcome; the summary is still returned.
                    foreach (var error in fullResponse.Errors)
                    {
                        _logger.Information("error-code: {error}", error.Error);
                        _logger.Information("details: {details}", error.Details);
                    }

                    // The server's summary is kept and its Drive is then filled by a fresh GET.
                    // That second round trip can leave Drive null if the read fails.
                    responseObject = fullResponse;
                    // retrieve the drive (it was just updated or created)
                    responseObject.Drive = await GetDriveAsync(driveId);
                }
            }
            else
            {
                _logger.Error("could not communicate with server");
                _logger.Error("status-code: {response}, status-description: {description}", response.StatusCode, response.StatusDescription);
                // Callers must treat null as failure of the call, which differs from a returned
                // response that lists errors.
                responseObject = null;
            }

            return responseObject;
        }
            
        private Drive ProcessResponseForGetDrive(IRestResponse response)
        {
            // Any non-200 status, server errors included, is logged as not found and yields null.
            if (response.StatusCode != HttpStatusCode.OK)
            {
                _logger.Information("drive not found");
                return null;
            }

            var drive = JsonConvert.DeserializeObject<Drive>(response.Content);
            // A body of JSON null deserializes to null, so a 200 without a drive still yields
            // null.
            if (drive == null)
            {
                _logger.Information("could not communicate with server");
                _logger.Debug("service returning {response}", response);
                return null;
            }

            _logger.Debug("service returning {drive}", drive);

            return drive;
        }

        private Drive ProcessResponseForPostDrive(IRestResponse response)
        {
            // A POST is judged only by 201 Created; a 200 also yields null.
            if (response.StatusCode != HttpStatusCode.Created)
            {
                _logger.Information("could not communicate with server");
                return null;
            }

            var drive = JsonConvert.DeserializeObject<Drive>(response.Content);
            if (drive == null)
            {
                _logger.Information("could not communicate with server");
                _logger.Debug("service returning {response}", response);
                return null;
            }

            _logger.Debug("service returning {drive}", drive);

            return drive;
        }

        private ICollection<Drive> ProcessResponseForGetDrives(IRestResponse response)
        {
            if (response.StatusCode != HttpStatusCode.OK)
            {
                _logger.Information("drives not found");
                // An empty list instead of null lets callers enumerate the result without a null
                // check.
                return new List<Drive>();
            }
            
            var drives = JsonConvert.DeserializeObject<ICollection<Drive>>(response.Content);
            if (drives == null)
            {
                _logger.Information("could not communicate with server");
                _logger.Debug("service returning {response}", response);
                return new List<Drive>();
            }

            _logger.Debug("service returning {drives}", drives);

            return drives;
        }

        /// <summary>
        /// Used by both ring methods; it parses the body as a ring collection and falls back to an
        /// empty list on a non-200 status or a null body.
        /// </summary>
        private ICollection<Ring> ProcessResponseForGetDriveRings(IRestResponse response)
        {
            if (response.StatusCode != HttpStatusCode.OK)
            {
                _logger.Information("drive not found");
                return new List<Ring>();
            }

            var rings = JsonConvert.DeserializeObject<ICollection<Ring>>(response.Content);
            if (rings == null)
            {
                _logger.Information("could not communicate with server");
                _logger.Debug("service returning {response}", response);
                return new List<Ring>();
            }

            _logger.Debug("service returning {ring}", rings);

            return rings;
        }
        #endregion
    }
}
