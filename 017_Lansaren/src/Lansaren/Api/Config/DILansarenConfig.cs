/*
 * Builds an Autofac container the first time Container is read, wiring one shared RestSharp
 * client, a named logger and the API services, then caches it. Later reads return the same
 * container.
 */
using Autofac;
using calmeZo.Utilities.Logging;
using Lansaren.Api.Services;
using Lansaren.Api.Services.Interfaces;
using RestSharp;
using Serilog;

namespace Lansaren.Api.Config
{
    public static class DILansarenConfig
    {
        private static IContainer _container;
	
	public static IContainer Container
        {
            get
            {
                if (_container != null)
                    return _container;

                // Timeout is in milliseconds, so 10000 gives each request ten seconds.
                var lansarenClient = new RestClient
                {
                    Timeout = 10000
                };

                var builder = new ContainerBuilder();
                builder.RegisterInstance(lansarenClient).As<IRestClient>();
                // Every service logs through the one logger it is handed.
                builder.Register(c => LogManager.GetLogger("Lansaren.Api")).As<ILogger>();

                // Only the authentication service is a single instance, so any state it keeps is
                // shared by every service resolved here. The other services get a new instance on
                // each resolve.
                builder.RegisterType<AuthenticationService>().As<IAuthenticationService>().SingleInstance();
                builder.RegisterType<DriveService>().As<IDriveService>();
                builder.RegisterType<HolesService>().As<IHolesService>();
                builder.RegisterType<RingsService>().As<IRingsService>();
                builder.RegisterType<SitesService>().As<ISitesService>();

                _container = builder.Build();

                return _container;
            }
        }
    }
}
