/*
 * Exercises ServerForm on its own. The control is hosted in a plain shown Form and started on a
 * free port against a temp folder. Files are then fetched over HTTP with WebClient and over raw
 * TCP connections. The test checks the content type, the fallback to the default page for a
 * missing file, that two open connections each get their own answer, the request counter shown in
 * the window, and that StopServer releases the port. Cross-thread checking is switched on for the
 * test and off again in Dispose.
 */
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using Xunit;

namespace Ralvetro.Tests
{
    public class ServerFormTests : System.IDisposable
    {
        /// <summary>
        /// xUnit calls Dispose after each test, so the global cross-thread flag set in the test
        /// does not carry over into other tests.
        /// </summary>
        public void Dispose() { System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = false; }

        static int FreePort()
        {
            // Binding port 0 lets the operating system pick an unused port, which is read back
            // from the endpoint and released.
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return port;
        }

        static byte[] Get(string url, out string contentType)
        {
            // Retries the download while the server may still be starting. The exception filter
            // catches WebException only while i is below 50, so after about five seconds of 100 ms
            // waits the next failure propagates to the test.
            for (int i = 0; ; i++)
            {
                try
                {
                    using (var client = new WebClient())
                    {
                        byte[] body = client.DownloadData(url);
                        contentType = client.ResponseHeaders["Content-Type"];
                        return body;
                    }
                }
                catch (WebException) when (i < 50) { Thread.Sleep(100); }
            }
        }

        // Sends a GET on an open connection and reads the answer until the server closes it
        static string Ask(TcpClient client, string file)
        {
            // The five-second timeout bounds the read: if the server keeps the connection open,
            // CopyTo ends with an IOException, which is swallowed, and whatever arrived is
            // returned.
            client.ReceiveTimeout = 5000;
            NetworkStream stream = client.GetStream();
            byte[] request = System.Text.Encoding.ASCII.GetBytes("GET /" + file + " HTTP/1.1\r\nHost: localhost\r\n\r\n");
            stream.Write(request, 0, request.Length);
            var answer = new MemoryStream();
            try { stream.CopyTo(answer); } catch (IOException) { }
            return System.Text.Encoding.ASCII.GetString(answer.ToArray());
        }

        [Fact]
        public void ServesFilesFallsBackToTheDefaultPageAndStops()
        {
            // The number from FreePort serves here only to give the folder a distinct name.
            string root = Path.Combine(Path.GetTempPath(), "ralvetro-web-" + FreePort());
            Directory.CreateDirectory(root);
            File.WriteAllText(Path.Combine(root, "page.htm"), "<p>hello</p>");
            File.WriteAllText(Path.Combine(root, "default.htm"), "<p>default</p>");
            var server = new ServerForm();
            var window = new System.Windows.Forms.Form();
            window.Controls.Add(server);
            window.Show();
            // the request count is shown on the window's thread, as .NET asks of a debugged program
            System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = true;
            int port = FreePort();
            server.StartServer(port, root);
            server.SetDefaultFile(Path.Combine(root, "default.htm"));
            string url = "http://127.0.0.1:" + port + "/";
            string type;
            Assert.Equal("<p>hello</p>", System.Text.Encoding.ASCII.GetString(Get(url + "page.htm", out type)));
            Assert.Equal("text/html", type);
            Assert.Equal("<p>default</p>", System.Text.Encoding.ASCII.GetString(Get(url + "missing.htm", out type)));
            // two clients connected at once each get the answer to their own request
            using (var first = new TcpClient("127.0.0.1", port))
            {
                // The pauses let the server accept each connection before the next one arrives, so
                // both are open at once when the requests go out.
                Thread.Sleep(300);
                using (var second = new TcpClient("127.0.0.1", port))
                {
                    Thread.Sleep(300);
                    Assert.EndsWith("<p>hello</p>", Ask(first, "page.htm"));
                    Assert.EndsWith("<p>default</p>", Ask(second, "missing.htm"));
                }
            }
            System.Windows.Forms.Application.DoEvents();
            // Four requests have been served, two through Get and two through Ask. DoEvents lets
            // the count posted to the window's thread show before it is read.
            Assert.Equal("4", window.Controls.Find("requestCountText", true)[0].Text);
            // a default page named without its folder is found in the web root
            server.SetDefaultFile("default.htm");
            Assert.Equal("<p>default</p>", System.Text.Encoding.ASCII.GetString(Get(url + "missing.htm", out type)));
            server.StopServer();
            // Once the server stops, nothing listens on the port, so the connection is refused
            // with SocketException.
            Assert.Throws<SocketException>(() => new TcpClient("127.0.0.1", port));
            window.Dispose();
        }
    }
}
