using System.Diagnostics;
using System.Globalization;
using System.Runtime.CompilerServices;
using System.ServiceProcess;
using System.Text.RegularExpressions;
using Serilog;
using calmeZo.Licensing.Common.Base;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Services.Interfaces;
using calmeZo.Utilities;

namespace calmeZo.Licensing.Common.Services
{
	/// <summary>
	/// Service to update ACL and SSL to make IIS available
	/// more than local host IP address
	/// </summary>
	public class NetShellService : INetShellService
	{
		/// Logger fields
		private readonly ILogger _logger;
		/// <summary>
		/// Passed to netsh as the appid in BindCertificateToPort, where it is wrapped in literal
		/// braces.
		/// </summary>
		private readonly string _applicationName;

		/// <summary>
		/// Configures the ACL.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public bool ConfigureAcl()
		{
			// An existing reservation is deleted before the add at the end, so the add starts from
			// an empty entry. If the delete cannot be confirmed, the method returns false without
			// trying to add.
			if (IsUrlAclSet(Settings.Instance.ApiPort))
			{
				_logger.Information("ACL is set successfully");
				_logger.Information("Removing existing ACL");
				var removed = UnsetUrlAcl(Settings.Instance.ApiPort);
				if (!removed)
				{
					_logger.Information("The WcfActivationService service is not running or no ACL has been set");
					return false;
				}
				_logger.Information("ACL removed successfully");
			}

			var result = SetUrlAcl(Settings.Instance.ApiPort);
			_logger.Information(result ? "Configured ACL" : "Could not configure ACL"); return result;
		}

		/// <summary>
		/// Configures the SSL.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public bool ConfigureSsl(System.Security.Cryptography.X509Certificates.X509Certificate2 certificate)
		{
			_logger.Information(
				$@"Installing SSL certificate with thumbprint {certificate.Thumbprint} and on port {Settings.Instance.ApiPort} ");
			// The first check passes the thumbprint, so it matches only that exact hash. The
			// second check passes an empty string, which matches any bound hash, so it is reached
			// only when some other certificate holds the port.
			if (IsSslConfigured(Settings.Instance.ApiPort, certificate.Thumbprint))
			{
				_logger.Information(
					$@"SSL Certificate with thumbprint {certificate.Thumbprint} is already bound to port {Settings.Instance.ApiPort} ");
				return true;
			}

			if (IsSslConfigured(Settings.Instance.ApiPort, string.Empty))
			{
				_logger.Information($@"A SSL Certificate is configured on port {Settings.Instance.ApiPort}");
				var removed = UnbindCertificateFromPort(Settings.Instance.ApiPort);
				if (!removed)
				{
					_logger.Information($@"Error during unbinding SSL Certificate on port {Settings.Instance.ApiPort}");
					return false;
				}
				_logger.Information($@"Successfully removed SSL Certificate on port {Settings.Instance.ApiPort}");
			}

			// The store certificate of type Ssl is removed only when it differs from the incoming
			// one. When the thumbprints are equal, the install below runs with the same
			// certificate.
			var currentCertificate = X509CertificateService.GetCertificateFromStoreByCertificateType(CertificateType.Ssl);
			if (currentCertificate != null &&
				currentCertificate.Thumbprint != certificate.Thumbprint)
			{
				_logger.Information("Removing existing SSL certificate from trusted certificate store");
				X509CertificateService.UninstallCertificate(currentCertificate);
				// Removal is confirmed by looking the old thumbprint up again; finding it still
				// there aborts with false.
				currentCertificate = X509CertificateService.GetCertificateFromStoreByThumbprint(currentCertificate.Thumbprint);
				if (currentCertificate != null)
				{
					_logger.Information("Error during certificate removal");
					return false;
				}
				_logger.Information("Certificate removed successfully");
			}

			_logger.Information("Adding new SSL certificate to trusted certificated store");
			X509CertificateService.InstallCertificate(certificate);
			var installedCertificate = X509CertificateService.GetCertificateFromStoreByThumbprint(certificate.Thumbprint);
			if (installedCertificate != null)
			{
				_logger.Information("Certificate installed successfully");
			}
			else
			{
				_logger.Information("Error during certificate installation");
				return false;
			}

			// Binds the thumbprint read back from the store, which is the same value as
			// certificate.Thumbprint because the lookup was by that thumbprint.
			var result = BindCertificateToPort(installedCertificate.Thumbprint, Settings.Instance.ApiPort);
			_logger.Information($@"Certificate bound successfully to port: {result}");
			return result;
		}

		/// <summary>
		/// Determines whether SSL is configured on the specified port.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public bool IsSslConfigured(int apiPort, string thumbprint = "")
		{
			_logger.Information($@"Checking rule on port {apiPort}");
			var process = new Process
			{
				StartInfo =
				{
					FileName = @"cmd.exe",
					Arguments = $@"/c netsh.exe http show sslcert port={apiPort}",
					UseShellExecute = false,
					RedirectStandardOutput = true
				}
			};
			process.Start();

			// ReadToEnd returns only after the child closes its output, so the regex sees the
			// whole listing.
			var output = process.StandardOutput.ReadToEnd();
			_logger.Debug($"Command output --> {output}", output);

			// With no thumbprint, the hex group may match zero characters, so any "Certificate
			// Hash :" line counts. With a thumbprint, its text is placed directly into the pattern
			// and matched case-sensitively, so "AB12" does not match "ab12".
			var regex = string.IsNullOrEmpty(thumbprint) ? new Regex(@"Certificate Hash\s*:\s*([0-9A-Fa-f]*)") : new Regex($@"Certificate Hash\s*:\s*{thumbprint}");
			var match = regex.Match(output);

			_logger.Information($@"IsSslConfiguredCheck on MacOS - port: {apiPort}, path found: {match.Success}");
			return match.Success;
		}

		/// <summary>
		/// Gets the port certificate.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public System.Security.Cryptography.X509Certificates.X509Certificate2 GetCertificateBoundToPort(int port)
		{
			_logger.Information($@"Checking SSL Certificate port {port}");
			var process = new Process
			{
				StartInfo =
				{
					FileName = @"cmd.exe",
					Arguments = $@"/c netsh.exe http show sslcert port={port}",
					UseShellExecute = false,
					RedirectStandardOutput = true
				}
			};
			process.Start();
			var output = process.StandardOutput.ReadToEnd();
			_logger.Debug($"Command output --> {output}", output);

			// Only the first hash in the output is captured; group 1 is an empty string when no
			// hex digits follow the colon.
			var regex = new Regex(@"Certificate Hash\s*:\s*([0-9A-Fa-f]*)");
			var match = regex.Match(output);
			System.Security.Cryptography.X509Certificates.X509Certificate2 result = null;
			if (match.Success)
			{
				var thumbprint = match.Groups[1].Value;
				// The result is non-null only if a hash is listed and the store holds a
				// certificate with that thumbprint.
				result = X509CertificateService.GetCertificateFromStoreByThumbprint(thumbprint);
			}

			_logger.Information(result != null ? "Port is bound to certificate" : "Port is unbound");
			return result;
		}

		/// <summary>
		/// Unbind the certificate from port.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public bool UnbindCertificateFromPort(int port)
		{
			// Nothing bound counts as success, so callers can unbind unconditionally.
			if (!IsSslConfigured(port))
			{
				_logger.Information($@"The SSL on port {port} is not bound");
				return true;
			}

			_logger.Information($@"An SSL binding is configured on port {port} - unbinding it");
			var process = new Process
			{
				StartInfo =
				{
					FileName = @"cmd.exe",
					Arguments = $@"/c netsh.exe http delete sslcert port={port}",
					UseShellExecute = false,
					RedirectStandardOutput = true
				}
			};
			process.Start();
			var output = process.StandardOutput.ReadToEnd();
			_logger.Debug($"Command output --> {output}", output);

			// Success is judged by GetCertificateBoundToPort returning null. That happens when no
			// hash is listed, and also when the listed hash has no matching certificate in the
			// store.
			var certificateBinding = GetCertificateBoundToPort(port);
			if (certificateBinding != null)
			{
				_logger.Error($@"Could not remove SSL binding on port {port}");
				return false;
			}

			_logger.Information($@"Successfully removed SSL binding on port {port}");
			return true;
		}

		/// <summary>
		/// Bind a certificate to the port
		/// </summary>
		/// <param name="certificateHash">The certificate hash to bind</param>
		/// <param name="port">The port.</param>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public bool BindCertificateToPort(string certificateHash, int port)
		{
			_logger.Information($@"BindCertificateToPort on MacOS - certificateHash: {certificateHash}, port: {port}, applicationName {_applicationName}");

			// Only non-empty hex strings are allowed into the command line; for example "AB12"
			// passes, while "AB 12" or "AB12&x" is rejected before any process starts.
			if (string.IsNullOrEmpty(certificateHash) || !Regex.IsMatch(certificateHash, "^[0-9A-Fa-f]+$"))
			{
				_logger.Error($@"Could not install SSL binding on port {port}");
				return false;
			}

			// The tripled braces in the interpolated string produce one literal pair, giving for
			// example appid={name}.
			var process = new Process
			{
				StartInfo =
				{
					FileName = @"cmd.exe",
					Arguments = $@"/c netsh.exe http add sslcert port={port} certhash={certificateHash} appid={{{_applicationName}}}",
					UseShellExecute = false,
					RedirectStandardOutput = true
				}
			};

			process.Start();
			var output = process.StandardOutput.ReadToEnd();
			_logger.Debug($"Command output --> {output}", output);
			var certificateBoundToPort = GetCertificateBoundToPort(port);

			// Thumbprint comparison is ordinal, so the hash passed in must use the same letter
			// case as X509Certificate2.Thumbprint, or a successful bind is reported as false.
			if (certificateBoundToPort == null || certificateBoundToPort.Thumbprint != certificateHash)
			{
				_logger.Error($@"Could not install SSL binding on port {port}");
				return false;
			}

			_logger.Information($@"Certificate {certificateHash} successfully bound on port {port}");
			return true;
		}

		/// <summary>
		/// Determines whether [is URL acl set] [the specified port].
		/// </summary>
		/// <param name="port">The port.</param>
		/// <returns>
		///   <c>true</c> if [is URL acl set] [the specified port]; otherwise, <c>false</c>.
		/// </returns>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public bool IsUrlAclSet(int port)
		{
			_logger.Information($@"Checking URL ACL is set on port {port}");
			var process = new Process
			{
				StartInfo =
				{
					FileName = @"cmd.exe",
					Arguments = $@"/c netsh.exe http show urlacl http://+:{port}/",
					UseShellExecute = false,
					RedirectStandardOutput = true
				}
			};
			process.Start();
			var output = process.StandardOutput.ReadToEnd();

			_logger.Debug($"Command output --> {output}", output);
			var regex = new Regex(string.Format(CultureInfo.CurrentCulture,@"http://\+:{0}/[\s\S]*Listen: Yes[\s\S]*",port));
			var match = regex.Match(output);

			_logger.Information(match.Success ? "Url Acl is set" : "Url ACL is not set");
			return match.Success;
		}

		/// <summary>
		/// Sets the ACL.
		/// </summary>
		/// <param name="port">The port.</param>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public bool SetUrlAcl(int port)
		{
			_logger.Information($@"Configuring Url acl for port {port}");
			// Reserves the URL for the account name of the current process's Windows identity,
			// quoted so names containing spaces stay one argument.
			var process = new Process
			{
				StartInfo =
				{
					FileName = @"cmd.exe",
					Arguments = $@"/c netsh.exe http add urlacl url=http://+:{port}/ user=""{System.Security.Principal.WindowsIdentity.GetCurrent().Name}""",
					UseShellExecute = false,
					RedirectStandardOutput = true
				}
			};
			process.Start();
			var output = process.StandardOutput.ReadToEnd();

			_logger.Debug($"Command output --> {output}", output);
			// The result comes from re-reading the reservation list, so an add that netsh rejects
			// because the entry already exists still returns true.
			var bResult = IsUrlAclSet(port);

			_logger.Information(bResult ? "Url Acl is set" : "Url ACL is not set");
			return bResult;
		}

		/// <summary>
		/// Unsets the ACL.
		/// </summary>
		/// <param name="port">The port.</param>
		/// <returns><c>true</c> if the ACL has been removed; otherwise, <c>false</c>.</returns>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public bool UnsetUrlAcl(int port)
		{
			_logger.Information($@"Removing URL ACL from port {port}");
			var process = new Process
			{
				StartInfo =
				{
					FileName = @"cmd.exe",
					Arguments = $@"/c netsh.exe http delete urlacl url=http://+:{port}/",
					UseShellExecute = false,
					RedirectStandardOutput = true
				}
			};
			process.Start();
			var output = process.StandardOutput.ReadToEnd();

			_logger.Debug($"Command output --> {output}", output);
			// IsUrlAclSet is inverted here, so true means the reservation is no longer listed
			// after the delete.
			var bResult = IsUrlAclSet(port);

			_logger.Information(!bResult ? "Url Acl removed OK" : "Url ACL failed to remove");
			return !bResult;
		}
	}
}
