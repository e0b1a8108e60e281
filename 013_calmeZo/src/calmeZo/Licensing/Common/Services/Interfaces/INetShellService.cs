using System.Security.Cryptography.X509Certificates;

namespace calmeZo.Licensing.Common.Services.Interfaces
{
  /// <summary>
  /// Checks and changes SSL certificate bindings and URL ACLs per port. Every method returns a bool
  /// except GetCertificateBoundToPort, which returns the bound certificate.
  /// </summary>
  public interface INetShellService
  {
    bool IsSslConfigured(int apiPort, string thumbprint = "");

    X509Certificate2 GetCertificateBoundToPort(int port);

    bool UnbindCertificateFromPort(int port);

    bool BindCertificateToPort(string certificateHash, int port);

    bool IsUrlAclSet(int port);

    bool SetUrlAcl(int port);

    bool UnsetUrlAcl(int port);

    bool ConfigureSsl(X509Certificate2 certificate);

    bool ConfigureAcl();
  }
}
