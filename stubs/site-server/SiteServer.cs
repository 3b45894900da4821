// Stand-in for the stations' and video sites' web servers, which can't be reached here: a small
// HTTP server on 127.0.0.1 that answers proxy-style requests ("GET http://host/path HTTP/1.1") from
// a folder laid out as <folder>/<host>/<path and query>, index.html for a trailing slash, 404 when
// absent. Programs reach it through the http_proxy environment variable.
// Run: mono site-server.exe <folder> <port>
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

public static class SiteServer
{
    public static void Main(string[] args)
    {
        Start(args[0], int.Parse(args[1]));
        Console.WriteLine("http_proxy=http://127.0.0.1:" + args[1] + "/");
        Thread.Sleep(Timeout.Infinite);
    }

    /// <summary>Serves folder on 127.0.0.1 in the background; port 0 takes a free one. Gives the port.</summary>
    public static int Start(string folder, int port)
    {
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        new Thread(() =>
        {
            while (true)
                try { Answer(listener.AcceptTcpClient(), folder); } catch (IOException) { }
        }) { IsBackground = true }.Start();
        return ((IPEndPoint)listener.LocalEndpoint).Port;
    }

    static void Answer(TcpClient client, string folder)
    {
        using (client)
        using (var stream = client.GetStream())
        {
            var reader = new StreamReader(stream, Encoding.ASCII);
            var requestLine = reader.ReadLine() ?? "";
            while (!string.IsNullOrEmpty(reader.ReadLine())) { }
            var parts = requestLine.Split(' ');
            byte[] body = null;
            if (parts.Length > 1 && Uri.TryCreate(parts[1], UriKind.Absolute, out var url))
            {
                var path = Uri.UnescapeDataString(url.AbsolutePath + url.Query);
                if (path.EndsWith("/")) path += "index.html";
                var file = Path.Combine(folder, url.Host, path.TrimStart('/'));
                if (File.Exists(file)) body = File.ReadAllBytes(file);
            }
            var head = body == null ? "HTTP/1.0 404 Not Found\r\nContent-Length: 0\r\n\r\n"
                : "HTTP/1.0 200 OK\r\nContent-Length: " + body.Length + "\r\nConnection: close\r\n\r\n";
            var headBytes = Encoding.ASCII.GetBytes(head);
            stream.Write(headBytes, 0, headBytes.Length);
            if (body != null) stream.Write(body, 0, body.Length);
        }
    }
}
