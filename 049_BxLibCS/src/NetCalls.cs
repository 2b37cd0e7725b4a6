/*
 * GetServers calls NetServerEnum at level 100 with a buffer the network API allocates, copies each
 * returned name into a list, and frees that buffer in the finally block. For StartedElvilix it
 * then filters the names through IsServerStarted. IsServerStarted reads the port from the
 * AppServer section for each host and tries a TCP connection to it.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Configuration;
using System.Net.Sockets;
using System.Runtime.InteropServices;

namespace BxLibCS
{
    /// <summary>
    /// Lists the computers of a domain that the network browser knows (NetServerEnum of the Windows
    /// network API; an empty domain is the computer's own). StartedElvilix keeps those where the
    /// application server answers on its port (AppServer/TCPChannel of this program's config).
    /// Where the network API is not present the list is empty.
    /// </summary>
    public static class NetCalls
    {
        public enum ServerTypeEnum
        {
            All,
            StartedElvilix
        }

        /// <summary>
        /// SV_TYPE_ALL asks for servers of every type, and a preferred length of -1 lets the API
        /// allocate as much as the whole list needs.
        /// </summary>
        private const uint SV_TYPE_ALL = 0xFFFFFFFF;
        private const int MAX_PREFERRED_LENGTH = -1;

        /// <summary>
        /// The field order must match the native level-100 entry: platform id first, then a pointer
        /// to a Unicode name, which the marshaller turns into a string.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
        private struct SERVER_INFO_100
        {
            public int sv100_platform_id;
            public string sv100_name;
        }

        [DllImport("netapi32.dll", CharSet = CharSet.Unicode)]
        private static extern int NetServerEnum(string servername, int level, out IntPtr bufptr, int prefmaxlen,
            out int entriesread, out int totalentries, uint servertype, string domain, IntPtr resume_handle);

        [DllImport("netapi32.dll")]
        private static extern int NetApiBufferFree(IntPtr buffer);

        public static string[] GetServers(string domain, ServerTypeEnum serverType)
        {
            List<string> names = new List<string>();
            IntPtr buffer = IntPtr.Zero;
            try
            {
                int read, total;
                // Zero is success; with any other return code the list stays empty and no
                // exception is raised.
                if (NetServerEnum(null, 100, out buffer, MAX_PREFERRED_LENGTH, out read, out total, SV_TYPE_ALL,
                        string.IsNullOrEmpty(domain) ? null : domain, IntPtr.Zero) == 0)
                {
                    // Entries lie back to back, each of this size. On a 64-bit process it is 16
                    // bytes (4 for the int, 4 of padding, 8 for the pointer), so entry 2 starts 32
                    // bytes into the buffer.
                    int size = Marshal.SizeOf(typeof(SERVER_INFO_100));
                    for (int i = 0; i < read; i++)
                    {
                        SERVER_INFO_100 info = (SERVER_INFO_100)Marshal.PtrToStructure(new IntPtr(buffer.ToInt64() + i * size), typeof(SERVER_INFO_100));
                        names.Add(info.sv100_name);
                    }
                }
            }
            catch (DllNotFoundException)
            {
            }
            catch (EntryPointNotFoundException)
            {
            }
            finally
            {
                // The buffer is freed even when copying throws; it stays zero when the call failed
                // or the DLL was missing.
                if (buffer != IntPtr.Zero)
                    NetApiBufferFree(buffer);
            }

            if (serverType == ServerTypeEnum.StartedElvilix)
                names = names.FindAll(IsServerStarted);
            return names.ToArray();
        }

        private static bool IsServerStarted(string host)
        {
            IDictionary settings = ConfigurationManager.GetSection("AppServer") as IDictionary;
            // Without the section or its port key, no host counts as started.
            if (settings == null || settings["TCPChannel"] == null)
                return false;
            try
            {
                using (TcpClient client = new TcpClient())
                {
                    IAsyncResult connecting = client.BeginConnect(host, Convert.ToInt32(settings["TCPChannel"]), null, null);
                    // WaitOne is false after one second without an outcome. Connected also rules
                    // out a connect that ended quickly with a failure.
                    return connecting.AsyncWaitHandle.WaitOne(1000) && client.Connected;
                }
            }
            catch (SocketException)
            {
                return false;
            }
        }
    }
}
