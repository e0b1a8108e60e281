using calmeZo.Utilities.Extensions;
using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  /// <summary>
  /// Certificate kinds with explicit values that skip numbers, so member order does not set them.
  /// The first four carry a Description, three of them also a PluralDescription; Client and the
  /// later members have no attributes.
  /// </summary>
  public enum CertificateType
  {
    [Description("Master Certificate")]
    MasterCertificate = 0,
    [PluralDescription("Signing Certificates")]
    [Description("Signing Certificate")]
    SigningCertificate = 2,
    [PluralDescription("Licenses")]
    [Description("License")]
    License = 4,
    [PluralDescription("Server Activations")]
    [Description("Server Activation")]
    Activation = 6,
    Client = 8,
    Server = 9,
    ActivationRequest = 11, // 0x0000000B
    ServerInformation = 13, // 0x0000000D
    Ssl = 15, // 0x0000000F
    calmeZoRegistrationAuthorityRoot = 17,
    List = 19,
    Creation = 21,
  }
}
