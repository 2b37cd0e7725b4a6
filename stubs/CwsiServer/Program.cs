// Starts the CWSI server stand-in (see CwsiServerStandIn.cs) with the CWSIServer section of
// CwsiServer.exe.config, and runs until Enter is pressed.
using System;

namespace CwsiServer
{
    internal static class Program
    {
        private static void Main()
        {
            using (var server = CwsiServerStandIn.FromConfiguration())
            {
                server.Start();
                Console.WriteLine($"CWSI stand-in listening on port {server.Port}; device client {server.Device.ClientId}. Press Enter to stop.");
                Console.ReadLine();
            }
        }
    }
}
