// Stand-in for RedCorona.Net.HttpServer, the embedded HTTP listener (MainModule.http), written from
// its callers: HttpServer(port), Handlers, Start, Stop. It listens on the loopback address, reads one
// GET request per connection (request line, headers, query), offers it to each handler in turn and
// writes the answer of the first one that takes it; no taker gives 404, a handler error gives 500.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace RedCorona.Net
{
    public class HttpServer
    {
        public readonly List<SubstitutingFileReader> Handlers = new List<SubstitutingFileReader>();
        readonly TcpListener listener;

        public HttpServer(int port)
        {
            listener = new TcpListener(IPAddress.Loopback, port);
        }

        public void Start()
        {
            // No ReuseAddress: on Mono it adds SO_REUSEPORT, so a second listener could share the port.
            listener.Start();
            new Thread(Listen) { IsBackground = true, Name = "HttpServer" }.Start();
        }

        public void Stop()
        {
            listener.Stop();
        }

        void Listen()
        {
            while (true)
            {
                TcpClient client;
                try { client = listener.AcceptTcpClient(); }
                catch (Exception) { return; } // Stop closes the socket
                using (client)
                {
                    try { Serve(client); }
                    catch (IOException) { } // the client went away or sent nothing in time
                }
            }
        }

        void Serve(TcpClient client)
        {
            client.ReceiveTimeout = 5000;
            var stream = client.GetStream();
            var reader = new StreamReader(stream, Encoding.ASCII);
            string[] line = (reader.ReadLine() ?? "").Split(' ');
            if (line.Length < 2) return;
            while (!string.IsNullOrEmpty(reader.ReadLine())) { } // headers: none is needed

            string target = line[1];
            int q = target.IndexOf('?');
            var request = new Request { Page = Decode(q < 0 ? target : target.Substring(0, q)), Query = new NameValueCollection(StringComparer.OrdinalIgnoreCase) };
            if (q >= 0)
                foreach (string pair in target.Substring(q + 1).Split(new[] { '&' }, StringSplitOptions.RemoveEmptyEntries))
                {
                    int eq = pair.IndexOf('=');
                    request.Query.Add(Decode(eq < 0 ? pair : pair.Substring(0, eq)), eq < 0 ? "" : Decode(pair.Substring(eq + 1)));
                }

            var response = new Response();
            string status = "404 Not Found";
            try
            {
                foreach (var handler in Handlers)
                    if (handler.Process(request, response)) { status = "200 OK"; break; }
            }
            catch (Exception ex)
            {
                status = "500 Internal Server Error";
                response.ContentType = "text/plain; charset=utf-8";
                response.Content = ex.Message;
            }
            if (status[0] == '4') response.Content = "Not found: " + request.Page;

            byte[] body = Encoding.UTF8.GetBytes(response.Content ?? "");
            byte[] head = Encoding.ASCII.GetBytes("HTTP/1.1 " + status + "\r\nContent-Type: " + response.ContentType +
                "\r\nContent-Length: " + body.Length + "\r\nConnection: close\r\n\r\n");
            stream.Write(head, 0, head.Length);
            stream.Write(body, 0, body.Length);
        }

        static string Decode(string s)
        {
            return Uri.UnescapeDataString(s.Replace('+', ' '));
        }
    }
}
