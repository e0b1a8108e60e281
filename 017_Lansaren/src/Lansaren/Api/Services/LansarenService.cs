/*
 * Exposes the program's endpoint settings and service instances as static members. Each URL getter
 * reads the app settings again on every access and gives an empty string when its key is absent,
 * so callers such as the holes service build request URLs by plain concatenation of ApiUrl and a
 * resource URI. Whether the ExactareAccessTokenUrl key exists switches three getters together:
 * AccessTokenUrl, ApiScope and ApiSecret. The service getters resolve from the
 * dependency-injection container, which must be set up before any of them is read.
 */
using System.Configuration;
using System.Linq;
using Autofac;
using calmeZo.Utilities.Logging;
using Lansaren.Api.Config;
using Lansaren.Api.Properties;
using Lansaren.Api.Services.Interfaces;
using Serilog;

namespace Lansaren.Api.Services
{
    public class LansarenService
    {
        private static readonly ILogger logger;
        /// <summary>
        /// Backing store for Site. It is static, so every caller in the process shares one value,
        /// which stays 0 until something sets it.
        /// </summary>
        private static int site;

        static LansarenService()
        {
            // Runs once, when the type is first used, before any static member is accessed.
            logger = LogManager.GetLogger<LansarenService>();
        }

        /// <summary>
        /// Gets the lansaren base URL from app config.
        /// </summary>
        public static string ApiUrl
        {
            get
            {
                string baseUrl;

                // This check makes a missing key give an empty string rather than null. LINQ
                // Contains compares keys case-sensitively, so a key that differs only in case
                // counts as missing here.
                if (!ConfigurationManager.AppSettings.AllKeys.Contains("ExactareApiUrl"))
                {
                    baseUrl = string.Empty;
                }
                else
                {
                    baseUrl = ConfigurationManager.AppSettings["ExactareApiUrl"];
                }

                return baseUrl;
            }
        }

        /// <summary>
        /// Gets the lansaren site URL.
        /// </summary>
        public static string SiteUrl
        {
            get
            {
                string siteUrl;

                if (!ConfigurationManager.AppSettings.AllKeys.Contains("ExactareSiteUrl"))
                {
                    siteUrl = string.Empty;
                }
                else
                {
                    siteUrl = ConfigurationManager.AppSettings["ExactareSiteUrl"];
                }

                return siteUrl;
            }
        }

        /// <summary>
        /// Gets the access token URL.
        /// </summary>
        public static string AccessTokenUrl
        {
            get
            {
                string lansarenUrl;

                // A full token URL setting wins over every other setting. It is returned as it
                // stands, even if empty, and ApiUrl is not put in front of it.
                if (ConfigurationManager.AppSettings.AllKeys.Contains("ExactareAccessTokenUrl"))
                {
                    return ConfigurationManager.AppSettings["ExactareAccessTokenUrl"];
                }

                if (ConfigurationManager.AppSettings.AllKeys.Contains("ExactareSuffixAccessTokenUrl"))
                {
                    lansarenUrl = ConfigurationManager.AppSettings["ExactareSuffixAccessTokenUrl"];
                }
                else
                {
                    lansarenUrl = string.Empty;
                }

                // For example, an ApiUrl of "A" with a suffix of "B" gives "AB". With no suffix
                // key the result is ApiUrl alone, and with neither key nor ApiUrl it is empty.
                return ApiUrl + lansarenUrl;
            }
        }

        /// <summary>
        /// Gets the api scope.
        /// </summary>
        public static string ApiScope
        {
            get
            {
                // Only the existence of the key matters, not its value. When the key exists the
                // scope is empty; otherwise the fixed scope string is used. This branch must stay
                // in step with ApiSecret and AccessTokenUrl, which test the same key.
                if (ConfigurationManager.AppSettings.AllKeys.Contains("ExactareAccessTokenUrl"))
                {
                    return string.Empty;
                }

                return "exareA1PI";
            }
        }


        /// <summary>
        /// Gets the lansaren drives URI.
        /// </summary>
        public static string DrivesUri
        {
            get
            {
                string drivesUri;

                if (!ConfigurationManager.AppSettings.AllKeys.Contains("ExactareDrivesUri"))
                {
                    drivesUri = string.Empty;
                }
                else
                {
                    drivesUri = ConfigurationManager.AppSettings["ExactareDrivesUri"];
                }

                return drivesUri;
            }
        }

        /// <summary>
        /// Gets the lansaren holes URI.
        /// </summary>
        public static string HolesUri
        {
            get
            {
                string holesUri;

                if (!ConfigurationManager.AppSettings.AllKeys.Contains("ExactareHolesUri"))
                {
                    holesUri = string.Empty;
                }
                else
                {
                    // GetHoleAsync appends "/" and the hole id to ApiUrl plus this value, so hole
                    // 7 with both keys missing becomes the relative "/7".
                    holesUri = ConfigurationManager.AppSettings["ExactareHolesUri"];
                }

                return holesUri;
            }
        }

        /// <summary>
        /// Gets the lansaren site URI.
        /// </summary>
        public static string SitesUri
        {
            get
            {
                string siteUri;

                if (!ConfigurationManager.AppSettings.AllKeys.Contains("ExactareSitesUri"))
                {
                    siteUri = string.Empty;
                }
                else
                {
                    siteUri = ConfigurationManager.AppSettings["ExactareSitesUri"];
                }

                return siteUri;
            }
        }

        /// <summary>
        /// Gets the lansaren rings URI.
        /// </summary>
        public static string RingsUri
        {
            get
            {
                string ringsUri;

                if (!ConfigurationManager.AppSettings.AllKeys.Contains("ExactareRingsUri"))
                {
                    ringsUri = string.Empty;
                }
                else
                {
                    ringsUri = ConfigurationManager.AppSettings["ExactareRingsUri"];
                }

                return ringsUri;
            }
        }

        /// <summary>
        /// Gets the api secret.
        /// </summary>
        public static string ApiSecret
        {
            get
            {
                // Uses the same key test as ApiScope but with the branches reversed: without the
                // full token URL key, the older secret from the resources is returned.
                if (!ConfigurationManager.AppSettings.AllKeys.Contains("ExactareAccessTokenUrl"))
                {
                    return Properties.Resources.OldApiSecret;
                }

                return Properties.Resources.ApiSecret;
            }
        }

        /// <summary>
        /// Gets or sets the lansaren site.
        /// </summary>
        public static int Site { get => site; set => site = value; }

        /// <summary>
        /// Gets the authentication service.
        /// </summary>
        public static IAuthenticationService AuthenticationService
        {
            get
            {
                // Each read resolves again from the container. Whether callers share one instance
                // depends on how the container registers the type, so this getter gives no
                // guarantee of sameness across reads.
                return DILansarenConfig.Container.Resolve<IAuthenticationService>();
            }
        }

        /// <summary>
        /// Gets the drive service.
        /// </summary>
        public static IDriveService DriveService
        {
            get
            {
                return DILansarenConfig.Container.Resolve<IDriveService>();
            }
        }

        /// <summary>
        /// Gets the holes service.
        /// </summary>
        public static IHolesService HolesService
        {
            get
            {
                return DILansarenConfig.Container.Resolve<IHolesService>();
            }
        }

        /// <summary>
        /// Gets the rings service.
        /// </summary>
        public static IRingsService RingsService
        {
            get
            {
                return DILansarenConfig.Container.Resolve<IRingsService>();
            }
        }

        /// <summary>
        /// Gets the site service.
        /// </summary>
        public static ISitesService SitesService
        {
            get
            {
                return DILansarenConfig.Container.Resolve<ISitesService>();
            }
        }
    }
}
