// Stand-in for the simulator that the native SimConnect client library talks to (a host program,
// not rebuilt): one in-process simulator with its system state, the user aircraft, weather
// stations and observations, weather modes, the add-on menu and the text line. Replies are queued
// per connection for SimConnect_GetNextDispatch, and the window given at Open gets the user
// message posted, as the real library does. A test drives it through the public members, e.g.
// Simulator.ClickMenuItem("text") for a user's menu click and Simulator.Quit() for the simulator
// closing; Application.DoEvents then delivers the posted messages.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Forms;

namespace SimConnectStandIn
{
    public class Station
    {
        public string Name;
        public float Latitude;
        public float Longitude;
        public float Elevation;
    }

    public static class Simulator
    {
        /// <summary>
        /// Sent in the header of every reply.
        /// </summary>
        public static uint ServerVersion;
        /// <summary>
        /// While False, Open fails; Quit sets it False.
        /// </summary>
        public static bool Running;
        /// <summary>
        /// While False, the simulator drops every reply (a hung simulator).
        /// </summary>
        public static bool Responding;
        public static double Latitude;
        public static double Longitude;
        /// <summary>
        /// Feet above sea level.
        /// </summary>
        public static double Altitude;
        public static bool OnGround;
        /// <summary>
        /// Knots.
        /// </summary>
        public static double GroundSpeed;
        /// <summary>
        /// THEME, CUSTOM or GLOBAL.
        /// </summary>
        public static string WeatherMode;
        public static string Theme;
        public static uint DynamicUpdateRate;
        public static readonly Dictionary<string, Station> Stations = new Dictionary<string, Station>();
        /// <summary>
        /// The METAR last set for each station code.
        /// </summary>
        public static readonly Dictionary<string, string> Observations = new Dictionary<string, string>();
        /// <summary>
        /// The METAR last set in global mode.
        /// </summary>
        public static string GlobalObservation;
        public static string Text;
        public static float TextSeconds;
        internal static readonly List<Connection> Connections = new List<Connection>();

        static Simulator()
        {
            Reset();
        }

        /// <summary>
        /// A running simulator, version 36, aircraft parked at 47.5 N 8.5 E, 1500 ft, theme
        /// weather, no stations, observations, menu items or text.
        /// </summary>
        public static void Reset()
        {
            lock (Connections)
            {
                Connections.Clear();
            }
            ServerVersion = 36;
            Running = true;
            Responding = true;
            Latitude = 47.5;
            Longitude = 8.5;
            Altitude = 1500;
            OnGround = true;
            GroundSpeed = 0;
            WeatherMode = "THEME";
            Theme = "";
            DynamicUpdateRate = 1;
            Stations.Clear();
            Observations.Clear();
            GlobalObservation = "";
            Text = "";
            TextSeconds = 0;
        }

        /// <summary>
        /// The texts of the add-on menu items and sub items of every connection.
        /// </summary>
        public static string[] MenuItems
        {
            get
            {
                lock (Connections)
                {
                    return Connections.SelectMany(c => c.Menu.Values).Select(m => m.Text).ToArray();
                }
            }
        }

        /// <summary>
        /// The user clicks the menu item with this text: its connection gets the item's event.
        /// False when no such item is shown.
        /// </summary>
        public static bool ClickMenuItem(string text)
        {
            lock (Connections)
            {
                foreach (Connection c in Connections)
                {
                    foreach (KeyValuePair<uint, MenuEntry> item in c.Menu)
                    {
                        if (item.Value.Text == text)
                        {
                            c.Reply(4, w => { w.Write(uint.MaxValue); w.Write(item.Key); w.Write(item.Value.Data); });
                            return true;
                        }
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// The simulator closes: every connection gets the quit message.
        /// </summary>
        public static void Quit()
        {
            Running = false;
            lock (Connections)
            {
                foreach (Connection c in Connections)
                {
                    c.Reply(3, null);
                }
            }
        }

        internal static Connection Open(string name, IntPtr hWnd, uint userMessage)
        {
            if (!Running) return null;
            Connection c = new Connection(name, hWnd, userMessage);
            lock (Connections)
            {
                Connections.Add(c);
            }
            return c;
        }

        /// <summary>
        /// A theme replaces all weather that was set.
        /// </summary>
        internal static void SetMode(string mode, string theme)
        {
            WeatherMode = mode;
            if (mode == "THEME")
            {
                Theme = theme;
                Observations.Clear();
                GlobalObservation = "";
            }
        }

        internal static void ShowText(string text, float seconds)
        {
            Text = text;
            TextSeconds = seconds;
        }

        internal static double Datum(string name)
        {
            switch (name.ToUpperInvariant())
            {
                case "PLANE LATITUDE": return Latitude;
                case "PLANE LONGITUDE": return Longitude;
                case "PLANE ALTITUDE": return Altitude;
                case "SIM ON GROUND": return OnGround ? 1 : 0;
                case "GROUND VELOCITY": return GroundSpeed;
                default: return double.NaN;
            }
        }
    }

    internal class MenuEntry
    {
        internal uint? Parent;
        internal string Text;
        internal uint Data;
    }

    /// <summary>
    /// One client connection: its data definitions, its menu items and its reply queue.
    /// </summary>
    internal class Connection
    {
        // Exception codes sent to the client.
        private const uint NAME_UNRECOGNIZED = 7, UNRECOGNIZED_ID = 3, INVALID_DATA_TYPE = 18;
        private const uint WEATHER_UNABLE_TO_GET_OBSERVATION = 15, WEATHER_UNABLE_TO_CREATE_STATION = 16, WEATHER_UNABLE_TO_REMOVE_STATION = 17;
        private static readonly MethodInfo WndProc = typeof(Control).GetMethod("WndProc", BindingFlags.Instance | BindingFlags.NonPublic);

        internal readonly string Name;
        private readonly IntPtr window;
        private readonly uint userMessage;
        private readonly Queue<byte[]> replies = new Queue<byte[]>();
        private readonly Dictionary<uint, List<KeyValuePair<string, int>>> definitions = new Dictionary<uint, List<KeyValuePair<string, int>>>();
        internal readonly Dictionary<uint, MenuEntry> Menu = new Dictionary<uint, MenuEntry>();
        /// <summary>
        /// Native copy of the reply last handed out by SimConnect_GetNextDispatch.
        /// </summary>
        internal IntPtr Current;

        internal Connection(string name, IntPtr window, uint userMessage)
        {
            Name = name;
            this.window = window;
            this.userMessage = userMessage;
        }

        internal void Close()
        {
            lock (Simulator.Connections)
            {
                Simulator.Connections.Remove(this);
            }
        }

        internal byte[] Next()
        {
            lock (replies)
            {
                return replies.Count > 0 ? replies.Dequeue() : null;
            }
        }

        /// <summary>
        /// Queues a message (header: size, server version, id; then what body writes) and posts
        /// the user message to the window.
        /// </summary>
        internal void Reply(uint id, Action<BinaryWriter> body)
        {
            if (!Simulator.Responding) return;
            MemoryStream stream = new MemoryStream();
            BinaryWriter w = new BinaryWriter(stream);
            w.Write(0u);
            w.Write(Simulator.ServerVersion);
            w.Write(id);
            body?.Invoke(w);
            byte[] message = stream.ToArray();
            BitConverter.GetBytes(message.Length).CopyTo(message, 0);
            lock (replies)
            {
                replies.Enqueue(message);
            }
            Control control = Control.FromHandle(window);
            if (control != null && control.IsHandleCreated)
            {
                Message m = Message.Create(window, (int)userMessage, IntPtr.Zero, IntPtr.Zero);
                control.BeginInvoke((MethodInvoker)delegate
                {
                    if (!control.IsDisposed) WndProc.Invoke(control, new object[] { m });
                });
            }
        }

        private void Exception(uint code)
        {
            Reply(1, w => { w.Write(code); w.Write(0u); w.Write(0u); });
        }

        private static byte[] Ansi(string s, int length)
        {
            byte[] text = Encoding.Default.GetBytes(s + "\0");
            if (length > 0) Array.Resize(ref text, length);
            return text;
        }

        internal void AddToDataDefinition(uint define, string datum, int type)
        {
            if (double.IsNaN(Simulator.Datum(datum))) { Exception(NAME_UNRECOGNIZED); return; }
            if (type < 1 || type > 4) { Exception(INVALID_DATA_TYPE); return; }
            if (!definitions.ContainsKey(define)) definitions[define] = new List<KeyValuePair<string, int>>();
            definitions[define].Add(new KeyValuePair<string, int>(datum, type));
        }

        /// <summary>
        /// "Sim" is 1 while the simulator runs; other states read 0.
        /// </summary>
        internal void RequestSystemState(uint request, string state)
        {
            uint value = (state == "Sim" && Simulator.Running) ? 1u : 0u;
            Reply(15, w => { w.Write(request); w.Write(value); w.Write(0f); w.Write(Ansi("", 260)); });
        }

        /// <summary>
        /// The user aircraft's datums, in the order the definition added them.
        /// </summary>
        internal void RequestDataOnSimObjectType(uint request, uint define)
        {
            List<KeyValuePair<string, int>> datums;
            if (!definitions.TryGetValue(define, out datums)) { Exception(UNRECOGNIZED_ID); return; }
            Reply(9, w =>
            {
                w.Write(request); w.Write(0u); w.Write(define); w.Write(0u); w.Write(1u); w.Write(1u); w.Write((uint)datums.Count);
                foreach (KeyValuePair<string, int> datum in datums)
                {
                    double value = Simulator.Datum(datum.Key);
                    switch (datum.Value)
                    {
                        case 1: w.Write((int)value); break;
                        case 2: w.Write((long)value); break;
                        case 3: w.Write((float)value); break;
                        default: w.Write(value); break;
                    }
                }
            });
        }

        /// <summary>
        /// The METAR is kept under its station code (its first word); in global mode it is also
        /// the global weather.
        /// </summary>
        internal void WeatherSetObservation(string metar)
        {
            Simulator.Observations[metar.Trim().Split(' ')[0]] = metar;
            if (Simulator.WeatherMode == "GLOBAL") Simulator.GlobalObservation = metar;
        }

        internal void WeatherRequestObservationAtStation(uint request, string icao)
        {
            string metar;
            if (!Simulator.Observations.TryGetValue(icao, out metar)) { Exception(WEATHER_UNABLE_TO_GET_OBSERVATION); return; }
            Reply(10, w => { w.Write(request); w.Write(Ansi(metar, 0)); });
        }

        internal void WeatherCreateStation(string icao, Station station)
        {
            if (Simulator.Stations.ContainsKey(icao)) { Exception(WEATHER_UNABLE_TO_CREATE_STATION); return; }
            Simulator.Stations[icao] = station;
        }

        internal void WeatherRemoveStation(string icao)
        {
            if (!Simulator.Stations.Remove(icao)) Exception(WEATHER_UNABLE_TO_REMOVE_STATION);
            Simulator.Observations.Remove(icao);
        }

        internal void MenuAdd(uint? parent, string text, uint id, uint data)
        {
            if (parent.HasValue && !Menu.ContainsKey(parent.Value)) { Exception(UNRECOGNIZED_ID); return; }
            Menu[id] = new MenuEntry { Parent = parent, Text = text, Data = data };
        }

        /// <summary>
        /// Deleting an item deletes its sub items too.
        /// </summary>
        internal void MenuDelete(uint? parent, uint id)
        {
            MenuEntry entry;
            if (!Menu.TryGetValue(id, out entry) || entry.Parent != parent) { Exception(UNRECOGNIZED_ID); return; }
            lock (Simulator.Connections)
            {
                Menu.Remove(id);
                foreach (uint sub in Menu.Where(m => m.Value.Parent == id).Select(m => m.Key).ToList()) Menu.Remove(sub);
            }
        }
    }
}
