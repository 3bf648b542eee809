// Stands in for Microsoft SQL Server: a TDS endpoint (TCP, default 127.0.0.1:1433, plus the SQL Browser's
// answer on UDP 1434) that hands every statement on to PostgreSQL through Npgsql. TdsSession.cs speaks the
// protocol, TSql.cs rewrites the T-SQL the project sends into PostgreSQL's dialect.
// Options: --port N, --pg "Host=127.0.0.1;Port=5432" (user, password and database come from each login), --log.
using System.Net;
using System.Net.Sockets;
using System.Text;

int port = 1433;
string pg = "Host=127.0.0.1;Port=5432";
bool log = false;
for (int i = 0; i < args.Length; i++)
{
    if (args[i] == "--port") port = int.Parse(args[++i]);
    else if (args[i] == "--pg") pg = args[++i];
    else if (args[i] == "--log") log = true;
}
Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
var listener = new TcpListener(IPAddress.Loopback, port);
listener.Start();
_ = Task.Run(() => Browser(port));
Console.WriteLine($"TDS stand-in listening on 127.0.0.1:{port}, PostgreSQL at {pg}");
while (true)
{
    var client = await listener.AcceptTcpClientAsync();
    new Thread(() => new TdsSession(client, pg, log).Run()) { IsBackground = true }.Start();
}

// SQL Browser (SSRP): Data Source=host\INSTANCE makes SqlClient ask UDP 1434 for the instance's TCP port.
static async Task Browser(int port)
{
    try
    {
        using var udp = new UdpClient(new IPEndPoint(IPAddress.Loopback, 1434));
        while (true)
        {
            var r = await udp.ReceiveAsync();
            var b = r.Buffer;
            if (b.Length == 0 || b[0] < 2 || b[0] > 4) continue;  // CLNT_BCAST_EX, CLNT_UCAST_EX, CLNT_UCAST_INST
            string inst = b[0] == 4 ? Encoding.ASCII.GetString(b, 1, b.Length - 1).TrimEnd('\0') : "SQLEXPRESS";
            var text = Encoding.ASCII.GetBytes(
                $"ServerName;{Dns.GetHostName()};InstanceName;{inst};IsClustered;No;Version;10.50.1600.1;tcp;{port};;");
            var resp = new byte[3 + text.Length];
            resp[0] = 5;  // SVR_RESP
            resp[1] = (byte)text.Length;
            resp[2] = (byte)(text.Length >> 8);
            text.CopyTo(resp, 3);
            await udp.SendAsync(resp, resp.Length, r.RemoteEndPoint);
        }
    }
    catch (SocketException e)
    {
        Console.WriteLine("SQL Browser on UDP 1434 not available: " + e.Message);
    }
}
