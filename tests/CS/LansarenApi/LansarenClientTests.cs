/*
 * Runs client scenarios against LansarenServiceHost, a local service that knows one user. For each
 * test, RunAgainstService picks a free loopback port and writes a temporary copy of the test
 * config holding the service address and resource paths. It then starts the host and runs the
 * scenario inside a new application domain loaded with that copy. Each scenario signs in through
 * LansarenService.AuthenticationService before it uses the other static services.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using Lansaren.Api.Services;
using Lansaren.Data.Entities;
using LansarenStub;
using Newtonsoft.Json.Linq;
using RestSharp;
using Xunit;

namespace LansarenApiTests
{
    /// <summary>
    /// The client, as the program reaches it through LansarenService, against the stand-in service on
    /// a free port of this machine. The client runs in an application domain of its own whose config
    /// file points it at the service (the settings are read once per domain).
    /// </summary>
    public class LansarenClientTests
    {
        [Fact]
        public void SignedInRingWithItsHolesIsSentAndReadBack()
        {
            RunAgainstService(SignInAndSendRing);
        }

        [Fact]
        public void DriveRingsAreReadBack()
        {
            RunAgainstService(ReadDriveRings);
        }

        [Fact]
        public void WrongPasswordIsRefused()
        {
            RunAgainstService(SignInWithWrongPassword);
        }

        [Fact]
        public void RingsServiceBuiltWithoutLoggerReadsRing()
        {
            RunAgainstService(ReadRingWithoutLogger);
        }

        [Fact]
        public void SiteTheClientCannotReadGivesNullAndEmptyList()
        {
            RunAgainstService(ReadUnreadableSite);
        }

        /// <summary>
        /// Signs in as the one user the host was given and posts a ring with two holes. It then
        /// checks that the post returns a nonzero id, that the ring's name and azimuth come back,
        /// that both hole names come back each tied to the ring's id, and that H1's target length
        /// reads back through HolesService.
        /// </summary>
        private static void SignInAndSendRing()
        {
            LansarenService.AuthenticationService.LoginAsync("driller", "s3cret").GetAwaiter().GetResult();
            Assert.True(LansarenService.AuthenticationService.IsAuthenticated);

            var rings = LansarenService.RingsService;
            var sent = new Ring
            {
                Name = "R7",
                FacingAzimuth = 92.5f,
                Holes = new List<Hole> { new Hole { Name = "H1", TargetLength = 12.5 }, new Hole { Name = "H2", TargetDip = 45 } }
            };
            var posted = rings.PostRingAsync(sent).GetAwaiter().GetResult();
            Assert.NotEqual(0, posted.Id);

            var ring = rings.GetRingAsync(posted.Id).GetAwaiter().GetResult();
            Assert.Equal("R7", ring.Name);
            Assert.Equal(92.5f, ring.FacingAzimuth);
            var holes = rings.GetRingHolesAsync(posted.Id).GetAwaiter().GetResult();
            // Names are sorted so the check does not depend on the order in which the service
            // lists holes.
            Assert.Equal(new[] { "H1", "H2" }, holes.Select(h => h.Name).OrderBy(n => n));
            Assert.All(holes, h => Assert.Equal(posted.Id, h.RingId));
            var hole = LansarenService.HolesService.GetHoleAsync(holes.Single(h => h.Name == "H1").Id).GetAwaiter().GetResult();
            Assert.Equal(12.5, hole.TargetLength);
        }

        /// <summary>
        /// Creates drive D2 under site 1 and a ring R9 in it, then reads the drive's rings; Single
        /// fails unless exactly one ring comes back.
        /// </summary>
        private static void ReadDriveRings()
        {
            LansarenService.AuthenticationService.LoginAsync("driller", "s3cret").GetAwaiter().GetResult();
            var drive = LansarenService.DriveService.PostDriveAsync(new Drive { Name = "D2", SiteId = 1 }).GetAwaiter().GetResult();
            LansarenService.RingsService.PostRingAsync(new Ring { Name = "R9", DriveId = drive.Id }).GetAwaiter().GetResult();

            var rings = LansarenService.DriveService.GetDriveRingsAsync(drive.Id).GetAwaiter().GetResult();

            Assert.Equal("R9", rings.Single().Name);
        }

        private static void ReadRingWithoutLogger()
        {
            LansarenService.AuthenticationService.LoginAsync("driller", "s3cret").GetAwaiter().GetResult();
            var posted = LansarenService.RingsService.PostRingAsync(new Ring { Name = "R8" }).GetAwaiter().GetResult();

            // A RingsService built by hand from a new RestClient and the signed-in authentication
            // service, with no logger argument, still reads the ring posted through the shared
            // service.
            var rings = new RingsService(new RestClient(), LansarenService.AuthenticationService);

            Assert.Equal("R8", rings.GetRingAsync(posted.Id).GetAwaiter().GetResult().Name);
        }

        private static void ReadUnreadableSite()
        {
            LansarenService.AuthenticationService.LoginAsync("driller", "s3cret").GetAwaiter().GetResult();
            // The service answers 200 with a site whose name is not text.
            var request = LansarenService.AuthenticationService.CreateAuthenticatedRequestOnResource(Method.POST, LansarenService.ApiUrl + LansarenService.SitesUri);
            // The body is sent raw through an authenticated request rather than through
            // SitesService, so the name can be an object instead of a string.
            request.AddParameter("application/json", "{\"name\":{\"first\":\"North\"}}", ParameterType.RequestBody);
            // The id comes from the JSON answer and is cast to int below to ask for the same site.
            var id = JObject.Parse(new RestClient().Execute(request).Content)["id"];

            var sites = LansarenService.SitesService;
            // The client gives null for the site it cannot read and an empty list for all sites.
            Assert.Null(sites.GetSiteAsync((int)id).GetAwaiter().GetResult());
            Assert.Empty(sites.GetSitesAsync().GetAwaiter().GetResult());
        }

        private static void SignInWithWrongPassword()
        {
            // A refused sign-in does not throw: IsAuthenticated stays false and
            // AuthenticationError carries the service's description.
            LansarenService.AuthenticationService.LoginAsync("driller", "guess").GetAwaiter().GetResult();

            Assert.False(LansarenService.AuthenticationService.IsAuthenticated);
            Assert.Equal("invalid username or password", LansarenService.AuthenticationService.AuthenticationError.ErrorDescription);
        }

        /// <summary>
        /// Runs inside the new domain, where it fetches the scenario that RunAgainstService stored
        /// under the key client and calls it.
        /// </summary>
        private static void RunClient()
        {
            // The assertions' exceptions can't cross domains; their text does.
            try
            {
                ((CrossAppDomainDelegate)AppDomain.CurrentDomain.GetData("client"))();
            }
            catch (Exception e)
            {
                // ToString keeps the failed assertion's type, message and stack trace in the
                // rethrown text.
                throw new Exception(e.ToString());
            }
        }

        /// <summary>
        /// The config copy must exist before the domain is created from it, and the host must be
        /// listening before the scenario runs. The domain is unloaded and the copy deleted whether
        /// or not the scenario fails.
        /// </summary>
        private static void RunAgainstService(CrossAppDomainDelegate client)
        {
            // Binding to port 0 lets the system choose a free port; the probe is stopped at once
            // so the host can bind that port.
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            var port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();

            var setup = AppDomain.CurrentDomain.SetupInformation;
            var configFile = Path.Combine(Path.GetTempPath(), "LansarenApiTests." + port + ".config");
            // Copying keeps the test config's own settings, and true overwrites a leftover copy
            // with the same name.
            File.Copy(setup.ConfigurationFile, configFile, true);
            var config = ConfigurationManager.OpenMappedExeConfiguration(new ExeConfigurationFileMap { ExeConfigFilename = configFile }, ConfigurationUserLevel.None);
            // The added settings give the service address and each resource path; the token path
            // matches the one handed to the host.
            config.AppSettings.Settings.Add("ExactareApiUrl", "http://localhost:" + port);
            config.AppSettings.Settings.Add("ExactareSuffixAccessTokenUrl", "/token");
            config.AppSettings.Settings.Add("ExactareRingsUri", "/rings");
            config.AppSettings.Settings.Add("ExactareHolesUri", "/holes");
            config.AppSettings.Settings.Add("ExactareSitesUri", "/sites");
            config.AppSettings.Settings.Add("ExactareDrivesUri", "/drives");
            config.Save();

            // The same application base lets the new domain load this test's assemblies, while its
            // config file is the copy.
            var domain = AppDomain.CreateDomain("LansarenClient", null, new AppDomainSetup { ApplicationBase = setup.ApplicationBase, ConfigurationFile = configFile });
            try
            {
                using (new LansarenServiceHost(port, new Dictionary<string, string> { { "driller", "s3cret" } }, "/token"))
                {
                    // SetData hands the delegate to the new domain, where RunClient reads it back.
                    domain.SetData("client", client);
                    domain.DoCallBack(RunClient);
                }
            }
            finally
            {
                AppDomain.Unload(domain);
                File.Delete(configFile);
            }
        }
    }
}
