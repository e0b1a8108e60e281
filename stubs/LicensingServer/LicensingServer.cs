// Stand-in for the licensing server, which can't be had (written from the calls of the licensing
// client's ApiService): an HTTPS server on this machine that answers every request with a refusal.
// Its TLS certificate (localhost.pfx) is a self-signed certificate for localhost made for this
// stand-in; it carries no licence and the client's own certificate checks do not accept it.
using System;
using System.IO;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Authentication;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Threading.Tasks;

namespace LicensingServer
{
    /// <summary>
    /// Listens on the loopback address. The health check answers 503 (the server is not
    /// activated); registration, checkout, check-in and every other request answer 403 Forbidden.
    /// </summary>
    public sealed class RefusingLicensingServer : IDisposable
    {
        private readonly TcpListener _listener;
        private readonly X509Certificate2 _certificate;

        /// <summary>
        /// Listens on the given port, or on a free one when none is given.
        /// </summary>
        public RefusingLicensingServer(int port = 0)
        {
            _listener = new TcpListener(IPAddress.Loopback, port);
            using (var stream = typeof(RefusingLicensingServer).Assembly.GetManifestResourceStream("localhost.pfx"))
            {
                var data = new byte[stream.Length];
                stream.Read(data, 0, data.Length);
                _certificate = new X509Certificate2(data, "");
            }
            _listener.Start();
            Task.Run(AcceptAsync);
        }

        /// <summary>
        /// The port the server listens on; the client's ApiPort setting points at it.
        /// </summary>
        public int Port => ((IPEndPoint)_listener.LocalEndpoint).Port;

        /// <summary>
        /// The requests received, as "METHOD path" lines.
        /// </summary>
        public System.Collections.Concurrent.ConcurrentQueue<string> Requests { get; } = new System.Collections.Concurrent.ConcurrentQueue<string>();

        private async Task AcceptAsync()
        {
            while (true)
            {
                TcpClient client;
                try
                {
                    client = await _listener.AcceptTcpClientAsync();
                }
                catch (Exception)
                {
                    return;
                }
                _ = Task.Run(() => Serve(client));
            }
        }

        private void Serve(TcpClient client)
        {
            using (client)
            using (var ssl = new SslStream(client.GetStream()))
            {
                try
                {
                    ssl.AuthenticateAsServer(_certificate, false, SslProtocols.Tls12 | SslProtocols.Tls11 | SslProtocols.Tls, false);
                    var request = ReadRequest(ssl);
                    Requests.Enqueue(request);
                    var refusal = Refuse(request);
                    var answer = Encoding.ASCII.GetBytes(refusal);
                    ssl.Write(answer, 0, answer.Length);
                    ssl.Flush();
                }
                catch (IOException)
                {
                }
                catch (AuthenticationException)
                {
                }
            }
        }

        /// <summary>
        /// Reads the request line and headers, and the body its Content-Length announces.
        /// </summary>
        private static string ReadRequest(Stream stream)
        {
            var requestLine = ReadLine(stream);
            var contentLength = 0;
            string header;
            while (!string.IsNullOrEmpty(header = ReadLine(stream)))
            {
                if (header.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase))
                {
                    contentLength = int.Parse(header.Substring("Content-Length:".Length).Trim());
                }
            }
            var body = new byte[contentLength];
            for (var read = 0; read < contentLength;)
            {
                var count = stream.Read(body, read, contentLength - read);
                if (count == 0) break;
                read += count;
            }
            var parts = requestLine.Split(' ');
            return parts.Length > 1 ? parts[0] + " " + parts[1] : requestLine;
        }

        private static string ReadLine(Stream stream)
        {
            var line = new StringBuilder();
            int b;
            while ((b = stream.ReadByte()) >= 0 && b != '\n')
            {
                if (b != '\r') line.Append((char)b);
            }
            return line.ToString();
        }

        private static string Refuse(string request)
        {
            var path = request.Substring(request.IndexOf(' ') + 1).Split('?')[0];
            var health = request.StartsWith("GET ") && path.TrimEnd('/').Equals("/health", StringComparison.OrdinalIgnoreCase);
            var status = health ? "503 Service Unavailable" : "403 Forbidden";
            return "HTTP/1.1 " + status + "\r\nContent-Length: 0\r\nConnection: close\r\n\r\n";
        }

        public void Dispose()
        {
            _listener.Stop();
        }
    }
}
