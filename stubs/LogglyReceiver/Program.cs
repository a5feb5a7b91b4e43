// Stand-in for the Loggly service: receives the events the Loggly client posts over HTTPS on
// 127.0.0.1 port 443, and records each as one JSON line {"token", "tags", "event"} in the events
// file, where a run or a test can read it.
//   LogglyReceiver <certificate.pfx, with an empty password> <events file>
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Authentication;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Threading;
using Newtonsoft.Json.Linq;

class Program
{
    static readonly object FileLock = new object();

    static void Main(string[] args)
    {
        var certificate = new X509Certificate2(args[0], "");
        var listener = new TcpListener(IPAddress.Loopback, 443);
        listener.Start();
        Console.WriteLine("Loggly receiver on https://127.0.0.1:443, recording to " + args[1]);
        while (true)
        {
            var client = listener.AcceptTcpClient();
            ThreadPool.QueueUserWorkItem(_ => Serve(client, certificate, args[1]));
        }
    }

    static void Serve(TcpClient client, X509Certificate2 certificate, string eventsFile)
    {
        try
        {
            using (client)
            using (var ssl = new SslStream(client.GetStream()))
            {
                ssl.AuthenticateAsServer(certificate, false, SslProtocols.Tls12, false);
                var head = ReadHead(ssl);
                var lines = head.Split(new[] { "\r\n" }, StringSplitOptions.None);
                var path = lines[0].Split(' ')[1].Split('/');
                var headers = lines.Skip(1).Where(l => l.Contains(":"))
                    .ToDictionary(l => l.Substring(0, l.IndexOf(':')).Trim().ToLowerInvariant(), l => l.Substring(l.IndexOf(':') + 1).Trim());
                if (headers.TryGetValue("expect", out var expect) && expect.Equals("100-continue", StringComparison.OrdinalIgnoreCase))
                {
                    Write(ssl, "HTTP/1.1 100 Continue\r\n\r\n");
                }
                // A body must come with a Content-Length header here; a chunked body, which
                // HTTP/1.1 allows, fails on the missing key, the catch reports it and nothing is
                // recorded.
                var body = new byte[int.Parse(headers["content-length"])];
                for (int read = 0; read < body.Length;)
                {
                    read += ssl.Read(body, read, body.Length - read);
                }
                // The path is /inputs/<token>/tag/<tag>,<tag>,...
                var record = new JObject
                {
                    ["token"] = Uri.UnescapeDataString(path[2]),
                    ["tags"] = new JArray(path.Length > 4 && path[4] != "" ? path[4].Split(',').Select(Uri.UnescapeDataString) : new string[0]),
                    ["event"] = JToken.Parse(Encoding.UTF8.GetString(body))
                };
                lock (FileLock)
                {
                    File.AppendAllText(eventsFile, record.ToString(Newtonsoft.Json.Formatting.None) + "\n");
                }
                Write(ssl, "HTTP/1.1 200 OK\r\nContent-Type: application/json\r\nContent-Length: 18\r\nConnection: close\r\n\r\n{\"response\":\"ok\"}");
            }
        }
        catch (Exception ex)
        {
            Console.Error.WriteLine("Loggly receiver: " + ex.Message);
        }
    }

    static string ReadHead(Stream stream)
    {
        var head = new StringBuilder();
        while (!head.ToString().EndsWith("\r\n\r\n"))
        {
            int b = stream.ReadByte();
            if (b < 0)
            {
                throw new EndOfStreamException();
            }
            head.Append((char)b);
        }
        return head.ToString();
    }

    static void Write(Stream stream, string text)
    {
        var bytes = Encoding.ASCII.GetBytes(text);
        stream.Write(bytes, 0, bytes.Length);
        stream.Flush();
    }
}
