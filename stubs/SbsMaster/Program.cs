// Stand-in for the site's SBS master (the server that relays the program's commands to the parking
// machines). It speaks the program's frame format over TCP and answers from its own small state, one
// entry per machine in machines.json; a machine it does not know is answered "can't reach client".
using System.Diagnostics;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.Json;

/// <summary>
/// Simulates machines, loaded from machines.json and keyed by client number, behind a loopback TCP
/// listener on SBSMASTER_PORT or 2000. Each connection gets the next client number from 101 upward
/// and is served on its own task. A frame is a ten-byte big-endian header (process, from, to,
/// command, total length) followed by ASCII text. CONNECT gets ACK then REQUEST_PING. An unknown
/// target gets CANT_REACH_CLIENT. Other commands, except PING to 0, get ACK with Answer's text,
/// under a lock on the shared machine table.
/// </summary>
class Machine
{
    public string hardware { get; set; } = "TRUE;TRUE;TRUE;TRUE;TRUE;TRUE;TRUE";
    public List<long> coinTicks { get; set; } = new();
    public int count { get; set; }
    public int level { get; set; }
    public bool signOn { get; set; }
    public string hysteresis { get; set; } = "";
    public int restarts { get; set; }
}

static class Program
{
    const short CONNECT = 4, DISCONNECT = 5, PING = 6, ACK = 7, CANT_REACH_CLIENT = 27, RESTART_CLIENT = 26, GET_FILE = 29,
        REQUEST_PING = 31, DISK_STATUS = 40, STATUS_HARDWARE_IO = 141, PARK_HYST_LH_NEAR = 258, PARK_STATE = 260, PARK_COLLECT = 262;
    static Dictionary<short, Machine> machines;
    static int nextClient = 100;

    static async Task Main()
    {
        int port = int.Parse(Environment.GetEnvironmentVariable("SBSMASTER_PORT") ?? "2000");
        machines = JsonSerializer.Deserialize<Dictionary<short, Machine>>(File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "machines.json")));
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine($"SBS master stand-in listening on 127.0.0.1:{port}");
        while (true)
        {
            var client = await listener.AcceptTcpClientAsync();
            _ = Task.Run(() => Serve(client, (short)Interlocked.Increment(ref nextClient)));
        }
    }

    static void Serve(TcpClient client, short clientId)
    {
        using var stream = client.GetStream();
        var header = new byte[10];
        try
        {
            while (ReadFull(stream, header))
            {
                short proc = Short(header, 0), from = Short(header, 2), to = Short(header, 4), cmd = Short(header, 6);
                var payload = new byte[Short(header, 8) - 10];
                if (!ReadFull(stream, payload)) break;
                string text = Encoding.ASCII.GetString(payload);
                Console.WriteLine($"<- proc {proc} from {from} to {to} command {cmd} \"{text}\"");
                switch (cmd)
                {
                    case CONNECT:
                        Send(stream, proc, 0, clientId, ACK, "");
                        Send(stream, 1, 0, clientId, REQUEST_PING, "");
                        break;
                    case ACK: break;
                    case DISCONNECT: return;
                    default:
                        lock (machines)
                        {
                            if (!machines.TryGetValue(to, out var m)) Send(stream, proc, to, from, CANT_REACH_CLIENT, "");
                            else if (cmd != PING || to != 0) Send(stream, proc, to, from, ACK, Answer(m, cmd, text));
                        }
                        break;
                }
            }
        }
        catch (IOException) { }
        finally { client.Close(); }
    }

    /// <summary>What a machine answers to a command, from its state.</summary>
    static string Answer(Machine m, short cmd, string text)
    {
        switch (cmd)
        {
            case STATUS_HARDWARE_IO: return m.hardware;
            case GET_FILE: return string.Join("\n", m.coinTicks.Select(t => $"ticks {t}"));
            case DISK_STATUS: return Df();
            case RESTART_CLIENT: m.restarts++; Console.WriteLine($"   restart ({(text == "LINUX" ? "reboot" : "program")}), {m.restarts} in all"); return "";
            case PARK_STATE: m.signOn = text.Trim() == "1"; return "";
            case PARK_HYST_LH_NEAR: m.hysteresis = text; return "";
            case PARK_COLLECT: return $"{m.count};{m.level};{(m.signOn ? 1 : 0)}";
            default: return "";
        }
    }

    /// <summary>This machine's own disk usage, as a machine's df prints it.</summary>
    static string Df()
    {
        var p = Process.Start(new ProcessStartInfo("df", "-k /") { RedirectStandardOutput = true });
        string output = p.StandardOutput.ReadToEnd();
        p.WaitForExit();
        return output.Replace("\r", "").TrimEnd('\n');
    }

    static void Send(NetworkStream s, short proc, short from, short to, short cmd, string text)
    {
        var payload = Encoding.ASCII.GetBytes(text);
        var frame = new byte[10 + payload.Length];
        short[] fields = { proc, from, to, cmd, (short)frame.Length };
        for (int i = 0; i < 5; i++) { frame[2 * i] = (byte)(fields[i] >> 8); frame[2 * i + 1] = (byte)fields[i]; }
        payload.CopyTo(frame, 10);
        s.Write(frame);
        Console.WriteLine($"-> proc {proc} from {from} to {to} command {cmd} \"{text}\"");
    }

    static short Short(byte[] b, int at) => (short)((b[at] << 8) | b[at + 1]);

    static bool ReadFull(NetworkStream s, byte[] buf)
    {
        int n = 0;
        while (n < buf.Length)
        {
            int r = s.Read(buf, n, buf.Length - n);
            if (r == 0) return false;
            n += r;
        }
        return true;
    }
}
