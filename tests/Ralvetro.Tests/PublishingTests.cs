/*
 * Drives frmMain's publishing features end to end: starting the built-in web server from the
 * Server tab, exporting the text as a web page or as RTF, and emailing the saved file. Each test
 * starts the main form through Driver and reaches the child window's controls through reflection
 * or public fields. It then runs a menu handler by name and checks what reached the disk, the
 * network or the clipboard. The email test runs a small SMTP listener on a background thread, so
 * the message the program sends can be read back and inspected.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace Ralvetro.Tests
{
    public class PublishingTests
    {
        /// <summary>
        /// Reads a private instance field of frmChild1 by name and casts it to Control; a misspelt
        /// name makes GetField return null, so the GetValue call throws.
        /// </summary>
        static Control Field(frmChild1 child, string name)
        {
            return (Control)typeof(frmChild1).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(child);
        }

        // A port the slider allows (80 to 1000) that nothing holds
        static int FreePort()
        {
            // Counts down from the slider's top value and returns the first port that can be bound
            // on loopback. A port already in use makes Start throw SocketException, and the loop
            // moves on to the next lower port.
            for (int port = 1000; ; port--)
                try { var l = new TcpListener(IPAddress.Loopback, port); l.Start(); l.Stop(); return port; }
                catch (SocketException) { }
        }

        [Fact]
        public void TheWebServerStartsOnTheSlidersPortServesTheFolderAndCopiesItsUrl()
        {
            // The folder that holds a fresh temp file serves as the web root, and page.htm is
            // written into it.
            string root = Path.GetDirectoryName(FileMenuTests.Temp("web"));
            File.WriteAllText(Path.Combine(root, "page.htm"), "<p>published</p>");
            using (frmMain main = Driver.Start())
            {
                frmChild1 child = Driver.Child(main);
                child.tab.SelectedTab = child.tabServer;
                var slider = (TrackBar)Field(child, "trackPort");
                slider.Value = FreePort();
                // Setting Value raises no Scroll event, so OnScroll is invoked by reflection. That
                // runs the handler that copies the value into txtPort, which the next assertion
                // checks.
                typeof(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(slider, new object[] { EventArgs.Empty });
                Assert.Equal(slider.Value.ToString(), Field(child, "txtPort").Text);
                Field(child, "txtDirectory").Text = root;
                Field(child, "txtDefaultFile").Text = Path.Combine(root, "page.htm");
                Driver.Run(main, "toolStart_Activate");
                // A disabled slider shows that the port is locked while the server runs.
                Assert.False(slider.Enabled);
                string url = "http://127.0.0.1:" + slider.Value;
                // The server may report its URL only once it has started, so this polls up to 50
                // times at 100 ms and pumps messages each time, about five seconds in all.
                for (int i = 0; i < 50 && child.serverForm1.GetServerURL() != url; i++) { Thread.Sleep(100); Application.DoEvents(); }
                Assert.Equal(url, child.serverForm1.GetServerURL());
                using (var web = new WebClient()) Assert.Equal("<p>published</p>", web.DownloadString(url + "/page.htm"));
                Driver.Run(main, "toolCopyURL_Activate");
                Assert.Equal(url, Clipboard.GetText());
            }
        }

        [Theory]
        [InlineData("webpage.txt")]
        [InlineData("webpage.emd")]
        public void ExportsTheTextAndTheDiagramAsAWebPage(string name)
        {
            string htm = Path.ChangeExtension(FileMenuTests.Temp(name), ".htm");
            // Deleting the page first makes the later read prove that this run wrote it, beside
            // the document with a .htm extension.
            File.Delete(htm);
            using (frmMain main = Driver.Start(FileMenuTests.Temp(name)))
            {
                // Only the .txt case puts in text to look for; the .emd case only checks that an
                // HTML page came out.
                if (name.EndsWith(".txt")) Driver.Child(main).textForm1.SetText("exported words");
                Driver.Run(main, "File_Save_as_Web_Page_Activate", Driver.Choose(htm));
                string page = File.ReadAllText(htm);
                Assert.Contains("<html", page, StringComparison.OrdinalIgnoreCase);
                if (name.EndsWith(".txt")) Assert.Contains("exported words", page);
            }
        }

        [Fact]
        public void ExportsTheTextAsRtfBesideTheProgram()
        {
            // The RTF export lands in the program's base directory under a fixed name, not next to
            // the document.
            string rtf = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "export.rtf");
            File.Delete(rtf);
            using (frmMain main = Driver.Start(FileMenuTests.Temp("export.txt")))
            {
                Driver.Run(main, "File_Save_as_RTF_Activate");
                string text = File.ReadAllText(rtf);
                Assert.StartsWith("{\\rtf", text);
                // This test sets no text, so the words checked come from the file as it was
                // opened.
                Assert.Contains("gamma delta", text);
            }
        }

        // App.config points SmtpServer/SmtpPort at 127.0.0.1:25251, where this listener takes one message
        static string ReceiveOneMessage(TcpListener listener)
        {
            // Plays the server side of one SMTP session. It greets with 220 and answers 250 to
            // each command. After DATA it gathers body lines up to a line holding only a dot. It
            // ends on QUIT with 221. Only the lines between DATA and the dot reach the returned
            // string; commands such as MAIL FROM are acknowledged and dropped.
            using (TcpClient client = listener.AcceptTcpClient())
            using (var reader = new StreamReader(client.GetStream(), Encoding.ASCII))
            using (var writer = new StreamWriter(client.GetStream(), Encoding.ASCII) { NewLine = "\r\n", AutoFlush = true })
            {
                var data = new StringBuilder();
                writer.WriteLine("220 localhost");
                for (string line; (line = reader.ReadLine()) != null; )
                {
                    // Commands are upper-cased before matching, so "data" or "Data" starts the
                    // body just as "DATA" does.
                    string verb = line.ToUpperInvariant();
                    if (verb.StartsWith("DATA"))
                    {
                        writer.WriteLine("354 go on");
                        while ((line = reader.ReadLine()) != ".") data.AppendLine(line);
                        writer.WriteLine("250 queued");
                    }
                    else if (verb.StartsWith("QUIT")) { writer.WriteLine("221 bye"); break; }
                    else writer.WriteLine("250 ok");
                }
                return data.ToString();
            }
        }

        [Fact]
        public void EmailsTheSavedFileAsAnAttachment()
        {
            string file = FileMenuTests.Temp("mail.txt");
            // The listener is bound before the program starts, so the mail code's connection to
            // this port is queued for the thread below rather than refused.
            var listener = new TcpListener(IPAddress.Loopback, 25251);
            listener.Start();
            try
            {
                string message = null;
                // The session runs on its own thread because the send happens on the UI thread
                // inside Driver.Run; the lambda stores the result in message, which is read after
                // Join.
                var server = new Thread(() => message = ReceiveOneMessage(listener));
                server.Start();
                using (frmMain main = Driver.Start(file))
                {
                    Driver.Child(main).textForm1.SetText("attached words");
                    Driver.Run(main, "menuEmail_Activate", Driver.Ok, f =>
                    {
                        var mail = (Email)f;
                        mail.txtTo.Text = "reader@example.com";
                        mail.txtFrom.Text = "writer@example.com";
                        mail.txtBody.Text = "see attached";
                        mail.btnSend.PerformClick();
                    });
                }
                // Join waits up to ten seconds for the session to end with QUIT; false means it
                // never ended.
                Assert.True(server.Join(10000));
                Assert.Contains("To: reader@example.com", message);
                Assert.Contains("Subject: mail.txt", message);
                Assert.Contains("see attached", message);
                Assert.Contains("name=mail.txt", message);
                // The attachment body is base64 encoded and may be wrapped across lines, so CRLFs
                // are removed before searching for the encoding of the UTF-8 text.
                Assert.Contains(Convert.ToBase64String(Encoding.UTF8.GetBytes("attached words")), message.Replace("\r\n", ""));
            }
            finally { listener.Stop(); }
        }
    }
}
