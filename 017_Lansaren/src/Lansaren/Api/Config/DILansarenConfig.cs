using Autofac;
using Lansaren.Api.Services;
using Lansaren.Api.Services.Interfaces;
using RestSharp;

namespace Lansaren.Api.Config
{
    public static class DILansarenConfig
    {
        private static IContainer _container;
	
	/// <summary>
	/// Built lazily on first access; two threads reaching this at once can each build a container,
	/// and the last assignment wins.
	/// </summary>
	public static IContainer Container
        {
            get
            {
                if (_container != null)
                    return _container;

                // Timeout is in milliseconds, so 10000 gives 10 seconds per request.
                var lansarenClient = new RestClient
                {
                    Timeout = 10000
                };

                var builder = new ContainerBuilder();
                // One RestClient instance is shared by every service that takes IRestClient.
                builder.RegisterInstance(lansarenClient).As<IRestClient>();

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
