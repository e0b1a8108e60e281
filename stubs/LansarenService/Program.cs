// Stand-in entry point: runs the drilling-data service replacement on its own, beside the program.
// Usage: LansarenService.exe [port] [user=password ...]; the program's app config points at port 5080.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

namespace LansarenStub
{
    internal static class Program
    {
        private static void Main(string[] args)
        {
            var port = args.Length > 0 ? int.Parse(args[0]) : 5080;
            var users = args.Skip(1).Select(a => a.Split(new[] { '=' }, 2)).ToDictionary(a => a[0], a => a[1]);
            using (var host = new LansarenServiceHost(port, users, "/token"))
            {
                Console.WriteLine("Drilling-data service on " + host.BaseUrl + " for " + string.Join(", ", users.Keys));
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }
}
