// Stand-in for the two web services that the plug-ins call, which these machines can't reach:
// the watchword server (004) and the Amazon E-Commerce book search (001). It is an HTTP proxy
// on 127.0.0.1: with http_proxy=http://127.0.0.1:PORT the plug-ins keep their URLs.
//   WebServices [PORT]   (8765 when none is given)
using System;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Web;
using System.Xml.Linq;

namespace WebServices
{
    public class ServiceStub
    {
        private static readonly string DataDir = AppDomain.CurrentDomain.BaseDirectory;
        private readonly TcpListener listener;

        public ServiceStub(int port)
        {
            listener = new TcpListener(IPAddress.Loopback, port);
        }

        public static void Main(string[] args)
        {
            int port = args.Length > 0 ? int.Parse(args[0]) : 8765;
            new ServiceStub(port).Start();
            Console.WriteLine("Web services stand-in: set http_proxy=http://127.0.0.1:" + port);
            Thread.Sleep(Timeout.Infinite);
        }

        public int Port
        {
            get { return ((IPEndPoint)listener.LocalEndpoint).Port; }
        }

        public void Start()
        {
            listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        public void Stop()
        {
            listener.Stop();
        }

        private void Serve()
        {
            while (true)
            {
                TcpClient client;
                try { client = listener.AcceptTcpClient(); }
                catch (Exception) { return; }
                try
                {
                    using (client) Answer(client.GetStream());
                }
                catch (Exception ex)
                {
                    Console.Error.WriteLine(ex);
                }
            }
        }

        private static void Answer(NetworkStream stream)
        {
            StreamReader reader = new StreamReader(stream, Encoding.ASCII);
            Uri uri = new Uri(reader.ReadLine().Split(' ')[1]);
            while (!string.IsNullOrEmpty(reader.ReadLine())) { }
            NameValueCollection query = HttpUtility.ParseQueryString(uri.Query);
            string status = "200 OK", type;
            byte[] body;
            // Only these two URLs are answered, and any other request gets a 404 instead of being
            // forwarded, unlike a real HTTP proxy.
            if (uri.Host == "www.losung.de" && uri.AbsolutePath == "/cgi-bin/today.pl")
            {
                type = "text/html; charset=ISO-8859-15";
                body = Watchword(query["lang"] ?? "de");
            }
            else if (uri.Host == "webservices.amazon.com" && uri.AbsolutePath == "/onca/xml")
            {
                type = "text/xml; charset=utf-8";
                body = Encoding.UTF8.GetBytes(ItemSearch(query["Keywords"] ?? string.Empty));
            }
            else
            {
                type = "text/plain";
                body = null;
            }
            if (body == null)
            {
                status = "404 Not Found";
                body = Encoding.ASCII.GetBytes(status);
            }
            byte[] head = Encoding.ASCII.GetBytes("HTTP/1.0 " + status + "\r\nContent-Type: " + type
                + "\r\nContent-Length: " + body.Length + "\r\nConnection: close\r\n\r\n");
            stream.Write(head, 0, head.Length);
            stream.Write(body, 0, body.Length);
        }

        /// <summary>Today's watchword in a language: one of its verses in watchwords.txt, picked by the date.</summary>
        private static byte[] Watchword(string language)
        {
            string[][] verses = Records("watchwords.txt").Where(v => v[0] == language).ToArray();
            if (verses.Length == 0) return null;
            string[] verse = verses[DateTime.Today.DayOfYear % verses.Length];
            string html = string.Format("<div class=\"watchword\"><b>{0:yyyy-MM-dd}</b><br />{1}<br /><i>{2}</i></div>",
                DateTime.Today, verse[1], verse[2]);
            return Encoding.GetEncoding("ISO-8859-15").GetBytes(html);
        }

        /// <summary>The books in books.txt whose title or author hold every keyword.</summary>
        private static string ItemSearch(string keywords)
        {
            string[] words = keywords.Split(new[] { ' ', '+' }, StringSplitOptions.RemoveEmptyEntries);
            // Matching looks only at the title and author, and all matches come back in one
            // response, while the real ItemSearch pages its results.
            return new XElement("ItemSearchResponse", new XElement("Items",
                from book in Records("books.txt")
                where words.All(w => (book[0] + " " + book[1]).IndexOf(w, StringComparison.OrdinalIgnoreCase) >= 0)
                select new XElement("Item",
                    new XElement("DetailPageURL", book[2]),
                    new XElement("MediumImage", new XElement("URL", book[3])),
                    new XElement("ItemAttributes", new XElement("Author", book[1]), new XElement("Title", book[0]))))).ToString();
        }

        private static string[][] Records(string file)
        {
            return File.ReadAllLines(Path.Combine(DataDir, file), Encoding.UTF8)
                .Where(line => line.Length > 0).Select(line => line.Split('\t')).ToArray();
        }
    }
}
