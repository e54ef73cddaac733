// Stand-in for the network bridge program: the host that runs beside the simulator and serves the client's
// NetworkBridgeClient over TCP. The real program drives the simulator; this one keeps a simulator state of its
// own (an aircraft, weather stations and their observations, a menu, the text shown, a 64 KiB offset memory) and
// answers the commands the client sends, no others.
//
// Start:  dotnet NetworkBridge.dll <port> [<latitude> <longitude>]
// The aircraft stands on the ground at the given position (default 47.5, 8.5). It listens on 127.0.0.1:<port>,
// answers "get_port" there with its data port, and prints "listening <port>" once ready. Lines typed on its standard
// input act as the simulator's user: "click <menu key>" clicks a menu item, "quit" closes the simulator. Texts the
// client displays are printed.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace NetworkBridge
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            var simulator = new Simulator();
            if (args.Length >= 3)
            {
                simulator.Latitude = double.Parse(args[1], CultureInfo.InvariantCulture);
                simulator.Longitude = double.Parse(args[2], CultureInfo.InvariantCulture);
                simulator.Refresh();
            }
            var data = new TcpListener(IPAddress.Loopback, 0);
            var control = new TcpListener(IPAddress.Loopback, int.Parse(args[0], CultureInfo.InvariantCulture));
            data.Start();
            control.Start();
            int dataPort = ((IPEndPoint)data.LocalEndpoint).Port;
            Accept(control, (reader, writer) =>
            {
                // First step of the client's Connect: one "get_port" line, answered with the data port.
                while (reader.ReadLine() is string line)
                    writer.WriteLine(line == "get_port" ? dataPort.ToString(CultureInfo.InvariantCulture) : Session.Error(new InvalidOperationException("Unknown request.")));
            });
            Accept(data, (reader, writer) => new Session(simulator).Serve(reader, writer));
            Console.WriteLine("listening " + args[0]);
            while (Console.ReadLine() is string command)
                Console.WriteLine(simulator.UserCommand(command.Trim()));
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }

        private static void Accept(TcpListener listener, Action<StreamReader, StreamWriter> serve)
        {
            new Thread(() =>
            {
                while (true)
                {
                    TcpClient client = listener.AcceptTcpClient();
                    new Thread(() =>
                    {
                        try
                        {
                            using (client)
                            using (var reader = new StreamReader(client.GetStream(), new UTF8Encoding(false)))
                            using (var writer = new StreamWriter(client.GetStream(), new UTF8Encoding(false)) { AutoFlush = true })
                                serve(reader, writer);
                        }
                        catch (IOException) { }
                    }) { IsBackground = true }.Start();
                }
            }) { IsBackground = true }.Start();
        }
    }

    /// <summary>The simulator the bridge drives: one per bridge process, shared by its connections.</summary>
    internal sealed class Simulator
    {
        public readonly byte[] Memory = new byte[0x10000];
        public double Latitude = 47.5, Longitude = 8.5, AltitudeFeet = 1500, GroundSpeedKnots = 0;
        public bool OnGround = true, Closed;
        public readonly uint ServerVersion = 36; // the SimConnect server of Prepar3D v5.4
        public string Mode = "global";
        public int UpdateRate = -1;
        public readonly Dictionary<string, string> Stations = new Dictionary<string, string>();
        public readonly Dictionary<string, string> Observations = new Dictionary<string, string>();
        public readonly Dictionary<string, string> Menu = new Dictionary<string, string>();
        public readonly List<string> Events = new List<string>();

        public Simulator() => Refresh();

        /// <summary>Writes the aircraft into the offsets the simulator keeps up to date.</summary>
        public void Refresh()
        {
            Put(0x6010, BitConverter.GetBytes(Latitude));
            Put(0x6018, BitConverter.GetBytes(Longitude));
            Put(0x6020, BitConverter.GetBytes(AltitudeFeet / 3.2808399));
            Put(0x6030, BitConverter.GetBytes(GroundSpeedKnots * 1852 / 3600));
            Put(0x0366, BitConverter.GetBytes((short)(OnGround ? 1 : 0)));
            Put(0x0C1A, BitConverter.GetBytes((short)256));
            Put(0x0020, BitConverter.GetBytes((int)(AltitudeFeet / 3.2808399 * 256)));
        }

        public void Put(int offset, byte[] bytes)
        {
            if (offset < 0 || offset + bytes.Length > Memory.Length) throw new ArgumentOutOfRangeException(nameof(offset), "Offset outside the offset memory.");
            Array.Copy(bytes, 0, Memory, offset, bytes.Length);
        }

        /// <summary>Sets an observation; its station is the code in front of the first "," or space.</summary>
        public void Observe(string metar)
        {
            string code = metar.Split(',', ' ')[0].Trim();
            if (code.Length == 0) throw new FormatException("Observation without a station code.");
            Observations[code] = metar;
        }

        public string UserCommand(string command)
        {
            lock (this)
            {
                string[] words = command.Split(' ');
                if (words[0] == "quit")
                {
                    Closed = true;
                    Events.Add("SimEvent");
                    return "simulator closed";
                }
                if (words[0] == "click" && words.Length == 2 && Menu.ContainsKey(words[1]))
                {
                    Events.Add("MenuItem;" + words[1]);
                    return "clicked " + words[1];
                }
                return "usage: click <menu key> | quit";
            }
        }
    }

    /// <summary>One data connection: its ESP link, its FSUIPC link and the offset handles it registered.</summary>
    internal sealed class Session
    {
        private sealed class Slot
        {
            public string Kind;
            public int Offset, Length;
            public byte[] Value;
        }

        private static readonly Dictionary<string, int> Sizes = new Dictionary<string, int>
        {
            ["Byte"] = 1, ["Short"] = 2, ["UShort"] = 2, ["Integer"] = 4, ["UInteger"] = 4,
            ["Single"] = 4, ["Long"] = 8, ["ULong"] = 8, ["Double"] = 8,
        };

        private readonly Simulator sim;
        private bool espConnected, fsuipcOpen;
        private readonly Dictionary<Guid, Slot> slots = new Dictionary<Guid, Slot>();
        private readonly Dictionary<string, Guid> handles = new Dictionary<string, Guid>();
        private readonly List<KeyValuePair<int, byte[]>> pendingWrites = new List<KeyValuePair<int, byte[]>>();

        public Session(Simulator simulator) => sim = simulator;

        public static string Error(Exception e) => "ExceptionMessage|" + e.GetType().Name + "§" + e.Message.Replace('\r', ' ').Replace('\n', ' ');

        /// <summary>One request line "Name" or "Name¶p1§p2…" gets one reply line.</summary>
        public void Serve(StreamReader reader, StreamWriter writer)
        {
            while (reader.ReadLine() is string line)
            {
                int mark = line.IndexOf('¶');
                string name = mark < 0 ? line : line.Substring(0, mark);
                string[] p = mark < 0 ? new string[0] : line.Substring(mark + 1).Split('§');
                string reply;
                try
                {
                    lock (sim) reply = Run(name, p);
                }
                catch (Exception e)
                {
                    reply = Error(e);
                }
                writer.WriteLine(reply);
                if (name == "Disconnect") return;
            }
        }

        private string Run(string name, string[] p)
        {
            if (name == "Disconnect")
            {
                espConnected = fsuipcOpen = false;
                return "Result_Ok";
            }
            if (name.StartsWith("Esp_") && name != "Esp_Connect" && name != "Esp_Disconnect" && !espConnected)
                throw new InvalidOperationException("Not connected to the simulator.");
            if (name.StartsWith("Fsuipc_") && name != "Fsuipc_Open" && name != "Fsuipc_Close" && !fsuipcOpen)
                throw new InvalidOperationException("FSUIPC is not open.");
            if (sim.Closed && name != "Esp_GetEvents" && name != "Esp_Disconnect" && name != "Fsuipc_Close")
                throw new InvalidOperationException("The simulator has been closed.");
            return name.StartsWith("Fsuipc_") ? Fsuipc(name.Substring(7), p) : Esp(name, p);
        }

        private string Esp(string name, string[] p)
        {
            switch (name)
            {
                case "Esp_Connect": espConnected = true; break;
                case "Esp_Disconnect": espConnected = false; sim.Menu.Clear(); break;
                case "Esp_GetSystemState": return "1"; // running
                case "Esp_GetServerVersion": return sim.ServerVersion.ToString(CultureInfo.InvariantCulture);
                case "Esp_GetAircraftPosition": return Scaled(sim.Latitude) + "~" + Scaled(sim.Longitude);
                case "Esp_GetAircraftGroundSpeed": return ((int)Math.Round(sim.GroundSpeedKnots)).ToString(CultureInfo.InvariantCulture);
                case "Esp_IsAircraftOnGround": return sim.OnGround ? "True" : "False";
                case "Esp_SetDynamicUpdateRate": sim.UpdateRate = int.Parse(p[0], CultureInfo.InvariantCulture); break;
                case "Esp_SetStationMode": sim.Mode = "station"; break;
                case "Esp_SetGlobalMode": sim.Mode = "global"; break;
                case "Esp_SetWeather": sim.Observe(p[0]); break;
                case "Esp_SetWeatherGlobal": foreach (string metar in p) sim.Observe(metar); break;
                case "Esp_SetClearWeatherTheme": sim.Mode = "theme"; sim.Observations.Clear(); break;
                case "Esp_GetWeather": return sim.Observations.TryGetValue(p[0], out string observation) ? observation : "";
                case "Esp_CreateWeatherStation":
                    sim.Stations[p[0]] = p[1] + " " + Unscaled(p[2]) + " " + Unscaled(p[3]) + " " + Unscaled(p[4]);
                    break;
                case "Esp_RemoveWeatherStation":
                    if (!sim.Stations.Remove(p[0])) throw new KeyNotFoundException("No weather station " + p[0] + ".");
                    sim.Observations.Remove(p[0]);
                    break;
                case "Esp_AddMenuItem": sim.Menu[p[0]] = p[1]; break;
                case "Esp_AddSubMenuItem":
                    if (!sim.Menu.ContainsKey(p[0])) throw new KeyNotFoundException("No menu item " + p[0] + ".");
                    sim.Menu[p[1]] = p[2];
                    break;
                case "Esp_DeleteMenuItem": sim.Menu.Remove(p[0]); break;
                case "Esp_DeleteSubMenuItem": sim.Menu.Remove(p[1]); break;
                case "Esp_DisplayText": Console.WriteLine("text " + p[0]); break;
                case "Esp_GetEvents":
                    string events = string.Join("~", sim.Events);
                    sim.Events.Clear();
                    return events;
                default: throw new NotSupportedException("Unknown command " + name + ".");
            }
            return "Result_Ok";
        }

        private string Fsuipc(string command, string[] p)
        {
            switch (command)
            {
                case "Open": fsuipcOpen = true; return "Result_Ok";
                case "Close": fsuipcOpen = false; slots.Clear(); handles.Clear(); pendingWrites.Clear(); return "Result_Ok";
                case "Process": Process(); return "Result_Ok";
                case "SetWeather": return SetWeather(p[0], bool.Parse(p[2])) ? "True" : "False";
            }
            if (command.StartsWith("Read"))
            {
                string kind = command.Substring(4);
                int size = Sizes.TryGetValue(kind, out int fixedSize) ? fixedSize : int.Parse(p[1], CultureInfo.InvariantCulture);
                return Handle("R", kind, int.Parse(p[0], CultureInfo.InvariantCulture), size).ToString("D");
            }
            if (command.StartsWith("Write"))
            {
                string kind = command.Substring(5);
                int offset = int.Parse(p[0], CultureInfo.InvariantCulture);
                byte[] bytes = Encode(kind, p);
                pendingWrites.Add(new KeyValuePair<int, byte[]>(offset, bytes));
                return Handle("W", kind, offset, bytes.Length).ToString("D");
            }
            if (command.StartsWith("Get") && slots.TryGetValue(Guid.Parse(p[0]), out Slot slot) && slot.Kind == command.Substring(3))
                return Decode(slot.Kind, slot.Value ?? new byte[slot.Length]);
            throw new NotSupportedException("Unknown command Fsuipc_" + command + " or handle.");
        }

        /// <summary>One handle per direction, type and address, reused as the client's direct mode does.</summary>
        private Guid Handle(string direction, string kind, int offset, int length)
        {
            string key = direction + kind + ":" + offset + ":" + length;
            if (!handles.TryGetValue(key, out Guid id))
            {
                handles[key] = id = Guid.NewGuid();
                if (direction == "R") slots[id] = new Slot { Kind = kind, Offset = offset, Length = length };
            }
            return id;
        }

        /// <summary>Sends the pending writes to the simulator, then fills every registered read.</summary>
        private void Process()
        {
            foreach (var write in pendingWrites) sim.Put(write.Key, write.Value);
            pendingWrites.Clear();
            sim.Refresh();
            foreach (Slot slot in slots.Values)
            {
                slot.Value = new byte[slot.Length];
                Array.Copy(sim.Memory, slot.Offset, slot.Value, 0, Math.Min(slot.Length, sim.Memory.Length - slot.Offset));
            }
        }

        private static byte[] Encode(string kind, string[] p)
        {
            string v = p[1];
            switch (kind)
            {
                case "Byte": return new[] { byte.Parse(v, CultureInfo.InvariantCulture) };
                case "Bytes": return p.Skip(1).Where(b => b.Length > 0).Select(b => byte.Parse(b, CultureInfo.InvariantCulture)).ToArray();
                case "Short": return BitConverter.GetBytes(short.Parse(v, CultureInfo.InvariantCulture));
                case "UShort": return BitConverter.GetBytes(ushort.Parse(v, CultureInfo.InvariantCulture));
                case "Integer": return BitConverter.GetBytes(int.Parse(v, CultureInfo.InvariantCulture));
                case "UInteger": return BitConverter.GetBytes(uint.Parse(v, CultureInfo.InvariantCulture));
                case "Long": return BitConverter.GetBytes(long.Parse(v, CultureInfo.InvariantCulture));
                case "ULong": return BitConverter.GetBytes(ulong.Parse(v, CultureInfo.InvariantCulture));
                case "Single": return BitConverter.GetBytes((float)Unscaled(v));
                case "Double": return BitConverter.GetBytes(Unscaled(v));
                case "String": return Encoding.ASCII.GetBytes(v + "\0");
            }
            throw new NotSupportedException("Unknown type " + kind + ".");
        }

        private static string Decode(string kind, byte[] b)
        {
            switch (kind)
            {
                case "Byte": return b[0].ToString(CultureInfo.InvariantCulture);
                case "Bytes": return string.Join("~", b.Select(x => x.ToString(CultureInfo.InvariantCulture)));
                case "Short": return BitConverter.ToInt16(b, 0).ToString(CultureInfo.InvariantCulture);
                case "UShort": return BitConverter.ToUInt16(b, 0).ToString(CultureInfo.InvariantCulture);
                case "Integer": return BitConverter.ToInt32(b, 0).ToString(CultureInfo.InvariantCulture);
                case "UInteger": return BitConverter.ToUInt32(b, 0).ToString(CultureInfo.InvariantCulture);
                case "Long": return BitConverter.ToInt64(b, 0).ToString(CultureInfo.InvariantCulture);
                case "ULong": return BitConverter.ToUInt64(b, 0).ToString(CultureInfo.InvariantCulture);
                case "Single": return Scaled(BitConverter.ToSingle(b, 0));
                case "Double": return Scaled(BitConverter.ToDouble(b, 0));
                default: return Encoding.ASCII.GetString(b).Split('\0')[0];
            }
        }

        /// <summary>
        /// Applies a weather situation as the client's FsuipcConnector builds it: three sections split by "|" (the
        /// station record with ";" fields up to index 16, cloud layers and wind layers split by "~", with 7 and 5
        /// ";" fields). The station, layer counts and a new weather stamp land in the weather offsets.
        /// </summary>
        private bool SetWeather(string situation, bool transferWinds)
        {
            string[] sections = situation.Split('|');
            string[] station = sections[0].Split(';');
            string[][] clouds = Layers(sections[1], 7), winds = Layers(sections[2], 5);
            if (station.Length < 17 || winds.Length == 0) throw new FormatException("Invalid weather situation.");
            sim.Put(0xC808, Encoding.ASCII.GetBytes(station[0] + "\0"));
            sim.Put(0xC834, BitConverter.GetBytes(transferWinds ? winds.Length + 1 : 1));
            sim.Put(0xCA7C, BitConverter.GetBytes(clouds.Length));
            sim.Put(0xC824, BitConverter.GetBytes(BitConverter.ToUInt32(sim.Memory, 0xC824) + 1));
            return true;
        }

        private static string[][] Layers(string section, int fields)
        {
            string[][] layers = section.Length == 0 ? new string[0][] : section.Split('~').Select(l => l.Split(';')).ToArray();
            if (layers.Any(l => l.Length < fields)) throw new FormatException("Invalid weather layer.");
            return layers;
        }

        private static string Scaled(double value) => Convert.ToInt64(value * 1000000).ToString(CultureInfo.InvariantCulture);

        private static double Unscaled(string value) => long.Parse(value, CultureInfo.InvariantCulture) / 1000000.0;
    }
}
