// Starts the stand-in OPC Systems Service (see OPCSystemsService.cs):
//   mono OPCSystemsService.exe [--tags TagConfigurationFile] [--browse BrowseFile] [--version N]
// It serves at tcp://localhost:58723/OPC Systems Interface, on this machine's loopback address
// only, until it is stopped.
using System;
using System.Collections;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Channels.Tcp;
using System.Runtime.Serialization.Formatters;
using System.Threading;

namespace OPCSystemsService
{
    public static class Program
    {
        // The port and the URI are fixed in OPCSystemsComponent
        public const int Port = 58723;
        public const string Uri = "OPC Systems Interface";
        const string ChannelName = "OPC Systems Service";

        public static void Main(string[] args)
        {
            string tagConfigurationFile = null, browseFile = null;
            int version = 12;
            for (int i = 0; i < args.Length; i += 2)
            {
                switch (args[i])
                {
                    case "--tags": tagConfigurationFile = args[i + 1]; break;
                    case "--browse": browseFile = args[i + 1]; break;
                    case "--version": version = int.Parse(args[i + 1]); break;
                    default: throw new ArgumentException("Unknown option: " + args[i]);
                }
            }
            OPCSystemsService service = new OPCSystemsService(version, browseFile);
            if (tagConfigurationFile != null)
                service.LoadConfiguration(tagConfigurationFile);
            Host(service);
            Console.WriteLine("OPC Systems Service stand-in, version {0}, at tcp://localhost:{1}/{2}", version, Port, Uri);
            Thread.Sleep(Timeout.Infinite);
        }

        // Registers the server channel on 127.0.0.1 (once), then serves the service at the URI
        public static void Host(OPCSystemsService service)
        {
            if (ChannelServices.GetChannel(ChannelName) == null)
            {
                BinaryServerFormatterSinkProvider formatter = new BinaryServerFormatterSinkProvider();
                formatter.TypeFilterLevel = TypeFilterLevel.Full;
                Hashtable properties = new Hashtable();
                properties["name"] = ChannelName;
                properties["port"] = Port;
                properties["bindTo"] = "127.0.0.1";
                ChannelServices.RegisterChannel(new TcpChannel(properties, null, formatter), false);
            }
            RemotingServices.Marshal(service, Uri);
        }
    }
}
