// Stand-in for 32feet.NET (InTheHand.Net) v3, written from this program's calls (BluetoothThrottle.vb,
// BluetoothDiscovery.vb, frmBluetooth.vb). Radios and devices are simulated: the file named by the
// environment variable VALRELIO_BLUETOOTH (default ~/.valrelio-bluetooth) gives one device a line,
// "address name port", port being the loopback TCP port where the device listens (stubs/bluetooth).
// The file's existence is the one radio; a device is in range while its port accepts a connection.
// Paired addresses are kept one a line in the sibling file "<file>.paired".
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using System.Threading.Tasks;
using InTheHand.Net.Bluetooth;
using InTheHand.Net.Sockets;

namespace InTheHand.Net
{
    /// <summary>
    /// Each call rereads the device file, so edits to it take effect at once. SimDevice skips lines
    /// with fewer than three fields or a non-numeric last field, and joins the middle fields into
    /// the name. Devices are matched on the address value parsed from hex with colons stripped, and
    /// pairing is kept as that value's 12-digit hex text. Discovery runs on a long-running task
    /// that sleeps the inquiry length before filtering. A connection is a plain loopback TCP socket
    /// whose NetworkStream carries the serial traffic.
    /// </summary>
    public sealed class BluetoothAddress
    {
        private readonly long value;
        public BluetoothAddress(long address) { value = address; }
        public static BluetoothAddress Parse(string s) => new BluetoothAddress(Convert.ToInt64(s.Replace(":", ""), 16));
        public override string ToString() => value.ToString("X12");
        public override bool Equals(object obj) => obj is BluetoothAddress a && a.value == value;
        public override int GetHashCode() => value.GetHashCode();
    }

    internal class SimDevice
    {
        internal BluetoothAddress Address;
        internal string Name;
        internal int Port;

        internal static string FilePath
        {
            get
            {
                string path = Environment.GetEnvironmentVariable("VALRELIO_BLUETOOTH");
                return string.IsNullOrEmpty(path) ? Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".valrelio-bluetooth") : path;
            }
        }

        private static string PairedPath => FilePath + ".paired";

        internal static List<SimDevice> All()
        {
            var list = new List<SimDevice>();
            if (!File.Exists(FilePath)) return list;
            foreach (string line in File.ReadAllLines(FilePath))
            {
                string[] f = line.Trim().Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                if (f.Length >= 3 && int.TryParse(f[f.Length - 1], out int port))
                    list.Add(new SimDevice { Address = BluetoothAddress.Parse(f[0]), Name = string.Join(" ", f, 1, f.Length - 2), Port = port });
            }
            return list;
        }

        internal static SimDevice Find(BluetoothAddress address) => All().FirstOrDefault(d => d.Address.Equals(address));

        internal bool InRange()
        {
            try
            {
                using (var probe = new TcpClient()) probe.Connect(IPAddress.Loopback, Port);
                return true;
            }
            catch (SocketException) { return false; }
        }

        internal static List<string> Paired() => File.Exists(PairedPath) ? File.ReadAllLines(PairedPath).Select(l => l.Trim()).Where(l => l.Length > 0).ToList() : new List<string>();

        internal static bool SetPaired(BluetoothAddress address, bool paired)
        {
            List<string> list = Paired();
            bool was = list.Remove(address.ToString());
            if (paired) list.Add(address.ToString());
            File.WriteAllLines(PairedPath, list);
            return was != paired;
        }
    }
}

namespace InTheHand.Net.Bluetooth
{
    public class BluetoothRadio
    {
        public static BluetoothRadio[] AllRadios => File.Exists(SimDevice.FilePath) ? new[] { new BluetoothRadio() } : new BluetoothRadio[0];
        public static bool IsSupported => AllRadios.Length > 0;
        public BluetoothPublicFactory StackFactory { get; } = new BluetoothPublicFactory();
        public string Manufacturer => "Loopback radio (" + SimDevice.FilePath + ")";
        public string SoftwareManufacturer => "InTheHand.Net stand-in";
        public int HciVersion => 6;
        public int HciRevision => 0;
        public int LmpVersion => 6;
        public int LmpSubversion => 0;
    }

    public class BluetoothPublicFactory
    {
        public BluetoothClient CreateBluetoothClient() => new BluetoothClient();
    }

    public static class BluetoothService
    {
        public static readonly Guid SerialPort = new Guid("00001101-0000-1000-8000-00805F9B34FB");
    }

    public class ServiceRecord { }

    public static class BluetoothSecurity
    {
        // The simulated throttles take any PIN; pairing needs the device in range.
        public static bool PairRequest(BluetoothAddress device, string pin)
        {
            SimDevice d = SimDevice.Find(device);
            if (d == null || !d.InRange()) return false;
            SimDevice.SetPaired(device, true);
            return true;
        }

        public static bool RemoveDevice(BluetoothAddress device) => SimDevice.SetPaired(device, false);
    }
}

namespace InTheHand.Net.Sockets
{
    public class BluetoothDeviceInfo
    {
        public BluetoothDeviceInfo(BluetoothAddress address) { DeviceAddress = address; }
        public BluetoothAddress DeviceAddress { get; }
        public string DeviceName => SimDevice.Find(DeviceAddress)?.Name ?? DeviceAddress.ToString();
        public bool Authenticated => SimDevice.Paired().Contains(DeviceAddress.ToString());

        /// <summary>
        /// The service argument is ignored: an in-range device gives one empty record for any
        /// service, unlike 32feet, which looks the service up on the device.
        /// </summary>
        public ServiceRecord[] GetServiceRecords(Guid service)
        {
            SimDevice d = SimDevice.Find(DeviceAddress);
            if (d == null || !d.InRange()) throw new SocketException((int)SocketError.HostUnreachable);
            return new[] { new ServiceRecord() };
        }
    }

    public class BluetoothClient : IDisposable
    {
        private TcpClient tcp;
        private NetworkStream stream;

        public TimeSpan InquiryLength { get; set; } = TimeSpan.FromSeconds(10);

        // Waits the inquiry time, then lists in-range devices (when unknown ones are asked for) and
        // paired ones (when authenticated or remembered ones are), those out of range unless discoverableOnly.
        public IAsyncResult BeginDiscoverDevices(int maxDevices, bool authenticated, bool remembered, bool unknown, bool discoverableOnly, AsyncCallback callback, object state)
        {
            TimeSpan inquiry = InquiryLength;
            Task<BluetoothDeviceInfo[]> task = Task.Factory.StartNew(s =>
            {
                Thread.Sleep(inquiry);
                List<string> paired = SimDevice.Paired();
                return SimDevice.All().Where(d =>
                {
                    bool known = (authenticated || remembered) && paired.Contains(d.Address.ToString());
                    return d.InRange() ? known || unknown : known && !discoverableOnly;
                }).Take(maxDevices).Select(d => new BluetoothDeviceInfo(d.Address)).ToArray();
            }, state, CancellationToken.None, TaskCreationOptions.LongRunning, TaskScheduler.Default);
            if (callback != null) task.ContinueWith(t => callback(t));
            return task;
        }

        public BluetoothDeviceInfo[] EndDiscoverDevices(IAsyncResult asyncResult) => ((Task<BluetoothDeviceInfo[]>)asyncResult).Result;

        public void Connect(BluetoothAddress address, Guid service)
        {
            SimDevice d = SimDevice.Find(address);
            if (d == null) throw new SocketException((int)SocketError.HostNotFound);
            tcp = new TcpClient();
            tcp.Connect(IPAddress.Loopback, d.Port);
            stream = tcp.GetStream();
        }

        public bool Connected => tcp != null && tcp.Connected;
        // The stream made at connect, also after the link drops (writes then fail with IOException).
        public NetworkStream GetStream() => stream;
        public int Available => tcp.Available;

        public void Close()
        {
            tcp?.Close();
            tcp = null;
        }

        public void Dispose() => Close();
    }
}
