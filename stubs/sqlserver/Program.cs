// Stands in for SQL Server Express, instance SQLEXPRESS, and its SQL Server Browser: accepts TDS connections
// on TCP $SQLSERVER_PORT (default 1433) and answers instance look-ups on UDP 1434; every statement is run
// by PostgreSQL 15 (Unix socket in $SQLSERVER_PG_HOST, port $SQLSERVER_PG_PORT). Started by start.sh.
using System.Net;
using System.Net.Sockets;
using System.Text;

int port = int.Parse(Environment.GetEnvironmentVariable("SQLSERVER_PORT") ?? "1433");
Session.PgHost = Environment.GetEnvironmentVariable("SQLSERVER_PG_HOST") ?? "/var/tmp/sqlserver-stub/run";
Session.PgPort = Environment.GetEnvironmentVariable("SQLSERVER_PG_PORT") ?? "5432";
Session.EnsureMaster();

var listener = new TcpListener(IPAddress.Any, port);
listener.Start();
new Thread(() => Browser(port)) { IsBackground = true }.Start();
Console.Error.WriteLine($"{DateTime.Now:HH:mm:ss.fff} {TokenWriter.ServerName} listening on TCP {port}, browser on UDP 1434");
while (true)
{
    var client = listener.AcceptTcpClient();
    client.NoDelay = true;
    new Thread(() => { using (client) new Session(client.GetStream()).Run(); }) { IsBackground = true }.Start();
}

// SQL Server Browser (SSRP): CLNT_UCAST_INST 0x04 "SQLEXPRESS" gets the TCP port.
static void Browser(int port)
{
    UdpClient udp;
    try { udp = new UdpClient(new IPEndPoint(IPAddress.Any, 1434)); }
    catch (SocketException e) { Console.Error.WriteLine("no SQL Server Browser: " + e.Message); return; }
    var info = Encoding.ASCII.GetBytes($"ServerName;{TokenWriter.ServerName.Split('\\')[0]};InstanceName;SQLEXPRESS;IsClustered;No;Version;11.0.2100.60;tcp;{port};;");
    var answer = new byte[] { 5, (byte)info.Length, (byte)(info.Length >> 8) }.Concat(info).ToArray();
    while (true)
    {
        var from = new IPEndPoint(IPAddress.Any, 0);
        byte[] req;
        try { req = udp.Receive(ref from); } catch (SocketException) { continue; }
        if (req.Length > 0 && req[0] == 4
            && "SQLEXPRESS".Equals(Encoding.ASCII.GetString(req, 1, req.Length - 1).TrimEnd('\0'), StringComparison.OrdinalIgnoreCase))
            udp.Send(answer, answer.Length, from);
    }
}
