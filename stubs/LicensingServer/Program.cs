// Stand-in entry point: runs the refusing licensing server on its own, beside the program.
// Usage: LicensingServer.exe [port]; 4443 is the port the licensing wizard offers first.
using System;
using System.Threading;

namespace LicensingServer
{
    internal static class Program
    {
        private static void Main(string[] args)
        {
            using (var server = new RefusingLicensingServer(args.Length > 0 ? int.Parse(args[0]) : 4443))
            {
                Console.WriteLine("Licensing server (refuses everything) on https://localhost:" + server.Port);
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }
}
