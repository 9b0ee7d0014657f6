/*
 * Runs a small HTTP file server inside a WinForms user control. StartServer normalizes a base
 * directory and starts a background thread running Listen. Listen binds a TCP socket to the first
 * address resolved for the host name, taken from the "ServerHostName" app setting or else the
 * machine name, and accepts connections in a loop. Each accepted socket goes to its own thread,
 * which stores it in the thread-static mySocket and runs HandleConnection; that method parses a
 * GET request, maps the URL onto a file under the root and writes the response through SendHeader
 * and SendToBrowser. StopServer sets the shutdown flag and closes the listening socket. Handled
 * requests are gathered by UpdateRequestText and drained by GetRequestText.
 */
using System;
using System.IO;
using System.Net;
using System.Web;
using System.Xml;
using System.Text;
using System.Threading;
using System.Diagnostics;
using System.Net.Sockets;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.ComponentModel;
namespace Ralvetro
{
	/// <summary>
	/// User control hosting a simple web server that serves files from a base directory.
	/// </summary>
	public class ServerForm : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// StartServer shows this picture and hides PictureStopped; the two pictures occupy the
		/// same spot, so the visible one shows the server state.
		/// </summary>
		private System.Windows.Forms.PictureBox PictureStarted;
		private System.Windows.Forms.PictureBox PictureStopped;
		private System.Windows.Forms.Button ButtonStart;
		private System.Windows.Forms.Button ButtonStop;
		private System.Windows.Forms.TextBox requestCountText;
		private System.Windows.Forms.TextBox textURL;
		private System.Windows.Forms.TextBox label;
		// Each connection thread holds its own client socket.
		[ThreadStatic] private static Socket mySocket;
		/// <summary>
		/// Created by Listen and closed by StopServer; closing it makes the blocking Accept throw,
		/// which ends the accept loop.
		/// </summary>
		private Socket listenSocket;
		private int listenThreadCount=0;
		/// <summary>
		/// Read by the accept loop after each Accept returns. Listen sets it to false just before
		/// the loop starts.
		/// </summary>
		private bool shutdown=false;
		private Thread th;
		/// <summary>
		/// Copied from Path for every accepted connection. It is the prefix of every mapped file
		/// path and the root that IsInsideRoot checks against; HandleConnection has a local
		/// variable of the same name, so it reaches this field through "this.".
		/// </summary>
		private string sMyWebServerRoot;
		private string sServerURL="";
		public int PortNumber=0;
		private System.Windows.Forms.TextBox txtPath;
		/// <summary>
		/// Incremented once per response header under lock(this) and shown in requestCountText.
		/// </summary>
		public double requestCount=0;
		public string Path;
		/// <summary>
		/// Pipe-separated entries of the form "Type-request|", appended by UpdateRequestText and
		/// cleared by GetRequestText.
		/// </summary>
		public string requestText="";
		public bool bufferText=true;
		public bool bufferFileRequests=false;
		public bool suppressDuplicateRequests=true;
		public bool overrideResponse=false;
		/// <summary>
		/// Served for a request for "/" and, in the missing-file case, resolved against the web
		/// root.
		/// </summary>
		public string defaultFilePath="default.htm";
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;
		private System.Windows.Forms.TextBox textBox1;
		private System.Windows.Forms.TextBox textBox2;
	
		public ServerForm()
		{
			InitializeComponent();
		}
		/// <summary>
		/// Returns the address box, which Listen fills once the server address is known; until then
		/// it holds the empty text set by the designer.
		/// </summary>
		public string GetURL()
		{
			return this.textURL.Text.ToString();
		}
		/// <summary>
		/// Selects the whole address box and copies it to the clipboard.
		/// </summary>
		public void EditCopy()
		{
			textURL.SelectAll();
			textURL.Copy();
		}
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Component Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ServerForm));
			this.PictureStarted = new System.Windows.Forms.PictureBox();
			this.PictureStopped = new System.Windows.Forms.PictureBox();
			this.ButtonStart = new System.Windows.Forms.Button();
			this.ButtonStop = new System.Windows.Forms.Button();
			this.requestCountText = new System.Windows.Forms.TextBox();
			this.textURL = new System.Windows.Forms.TextBox();
			this.label = new System.Windows.Forms.TextBox();
			this.txtPath = new System.Windows.Forms.TextBox();
			this.textBox1 = new System.Windows.Forms.TextBox();
			this.textBox2 = new System.Windows.Forms.TextBox();
			this.SuspendLayout();
			// 
			// PictureStarted
			// 
			this.PictureStarted.Image = ((System.Drawing.Image)(resources.GetObject("PictureStarted.Image")));
			this.PictureStarted.Location = new System.Drawing.Point(0, 32);
			this.PictureStarted.Name = "PictureStarted";
			this.PictureStarted.Size = new System.Drawing.Size(56, 64);
			this.PictureStarted.TabIndex = 0;
			this.PictureStarted.TabStop = false;
			this.PictureStarted.Visible = false;
			// 
			// PictureStopped
			// 
			this.PictureStopped.Image = ((System.Drawing.Image)(resources.GetObject("PictureStopped.Image")));
			this.PictureStopped.Location = new System.Drawing.Point(0, 32);
			this.PictureStopped.Name = "PictureStopped";
			this.PictureStopped.Size = new System.Drawing.Size(56, 64);
			this.PictureStopped.TabIndex = 1;
			this.PictureStopped.TabStop = false;
			// 
			// ButtonStart
			// 
			this.ButtonStart.Enabled = false;
			this.ButtonStart.Image = ((System.Drawing.Image)(resources.GetObject("ButtonStart.Image")));
			this.ButtonStart.Location = new System.Drawing.Point(112, 152);
			this.ButtonStart.Name = "ButtonStart";
			this.ButtonStart.Size = new System.Drawing.Size(24, 24);
			this.ButtonStart.TabIndex = 4;
			this.ButtonStart.Visible = false;
			this.ButtonStart.Click += new System.EventHandler(this.ButtonStart_Click);
			// 
			// ButtonStop
			// 
			this.ButtonStop.Image = ((System.Drawing.Image)(resources.GetObject("ButtonStop.Image")));
			this.ButtonStop.Location = new System.Drawing.Point(136, 152);
			this.ButtonStop.Name = "ButtonStop";
			this.ButtonStop.Size = new System.Drawing.Size(24, 24);
			this.ButtonStop.TabIndex = 5;

			this.ButtonStop.Visible = false;
			this.ButtonStop.Click += new System.EventHandler(this.ButtonStop_Click);

            this.requestCountText.BackColor = System.Drawing.SystemColors.Control;
            this.requestCountText.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.requestCountText.Enabled = false;
			this.requestCountText.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.requestCountText.Location = new System.Drawing.Point(144, 40);
			this.requestCountText.Name = "requestCountText";
			this.requestCountText.Size = new System.Drawing.Size(144, 11);
			this.requestCountText.TabIndex = 8;
			this.requestCountText.TabStop = false;
			this.requestCountText.Text = "0";
            this.textURL.BackColor = System.Drawing.SystemColors.Control;

			this.textURL.Font = new System.Drawing.Font("Microsoft Sans Serif", 10F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.textURL.Location = new System.Drawing.Point(96, 8);
			this.textURL.Name = "textURL";
			this.textURL.Size = new System.Drawing.Size(488, 23);
			this.textURL.TabIndex = 9;
			this.textURL.TabStop = false;
			this.textURL.Text = "";
			// 
			// label
			// 
            this.label.BackColor = System.Drawing.SystemColors.Control;
            this.label.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.label.Enabled = false;
			this.label.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label.Location = new System.Drawing.Point(96, 40);
			this.label.Name = "label";
			this.label.Size = new System.Drawing.Size(44, 11);
			this.label.TabIndex = 10;
			this.label.TabStop = false;
			this.label.Text = "Requests:";
			this.label.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			// 
			// txtPath
			// 
            this.txtPath.BackColor = System.Drawing.SystemColors.Control;
            this.txtPath.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtPath.Enabled = false;
			this.txtPath.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.txtPath.Location = new System.Drawing.Point(144, 56);
			this.txtPath.Name = "txtPath";
			this.txtPath.Size = new System.Drawing.Size(440, 11);
			this.txtPath.TabIndex = 11;
			this.txtPath.TabStop = false;
			this.txtPath.Text = "";
			// 
			// textBox1
			// 
            this.textBox1.BackColor = System.Drawing.SystemColors.Control;
            this.textBox1.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.textBox1.Enabled = false;
			this.textBox1.Font = new System.Drawing.Font("Microsoft Sans Serif", 10F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.textBox1.Location = new System.Drawing.Point(8, 8);
			this.textBox1.Name = "textBox1";
			this.textBox1.Size = new System.Drawing.Size(72, 16);
			this.textBox1.TabIndex = 12;
			this.textBox1.TabStop = false;
			this.textBox1.Text = "Web URL:";
			this.textBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			// 
			// textBox2
			// 
            this.textBox2.BackColor = System.Drawing.SystemColors.Control;
            this.textBox2.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.textBox2.Enabled = false;
			this.textBox2.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.textBox2.Location = new System.Drawing.Point(112, 56);
			this.textBox2.Name = "textBox2";
			this.textBox2.Size = new System.Drawing.Size(24, 11);
			this.textBox2.TabIndex = 13;
			this.textBox2.TabStop = false;
			this.textBox2.Text = "Path:";
			this.textBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			// 
			// ServerForm
			// 
			this.Controls.Add(this.textBox2);
			this.Controls.Add(this.textBox1);
			this.Controls.Add(this.txtPath);
			this.Controls.Add(this.label);
			this.Controls.Add(this.textURL);
			this.Controls.Add(this.requestCountText);
			this.Controls.Add(this.ButtonStop);
			this.Controls.Add(this.ButtonStart);
			this.Controls.Add(this.PictureStopped);
			this.Controls.Add(this.PictureStarted);
			this.Name = "ServerForm";
			this.Size = new System.Drawing.Size(616, 96);
			this.Load += new EventHandler(WebServerControl_Load);
			this.ResumeLayout(false);

		}
		#endregion
		private void ButtonStop_Click(object sender, EventArgs e)
		{
            StopServer();
		}

		private void ButtonStart_Click(object sender, EventArgs e)
		{
			// The designer creates this button disabled and hidden; StopServer enables it.
			StartServer(0,"");
		}
		/// <summary>
		/// Sets the three flags read by UpdateRequestText and the overrideResponse flag read by
		/// HandleConnection.
		/// </summary>
		public void InitRequestBuffer(bool bbufferText,bool bbufferFileRequests,bool bsuppressDuplicateRequests,bool boverrideResponse)
		{
			bufferText=bbufferText;
			bufferFileRequests=bbufferFileRequests;
			suppressDuplicateRequests=bsuppressDuplicateRequests;
			overrideResponse=boverrideResponse;
		}
        /// <summary>
        /// Normalizes the base directory and launches the listener. Example: "C:/site" gets a
        /// trailing backslash ("C:/site\") and then its slashes swapped, giving "C:\site\". The
        /// trailing-backslash test runs before the slash swap.
        /// </summary>
        public void StartServer(int iPortNumber, string sPath)
        {
            string sCorrectedPath = "";
            sCorrectedPath = sPath;
            if (sCorrectedPath.Substring(sCorrectedPath.Length - 1, 1) != "\\")
            {
              sCorrectedPath += "\\";
            }
            sCorrectedPath = sCorrectedPath.Replace("/", "\\");
            Path = sCorrectedPath;
            this.txtPath.Text = Path;
            PortNumber = iPortNumber;
            // Accept blocks, so listening runs on its own thread and leaves the UI thread free;
            // the thread name is set after Start.
            th = new Thread(new ThreadStart(Listen));
            th.Start();
            th.Name = "Server";
            this.PictureStopped.Visible = false;
            this.PictureStarted.Visible = true;
            this.label.BringToFront();
            this.ButtonStart.Enabled = false;
            this.ButtonStop.Enabled = true;
        }
        /// <summary>
        /// Uses the same normalization as StartServer but does not start anything. Listen copies
        /// Path at each accepted connection, so a change applies from the next request on.
        /// </summary>
        public void SetBaseDirectory(string sPath)
        {
            string sCorrectedPath = "";
            sCorrectedPath = sPath;
            if (sCorrectedPath.Substring(sCorrectedPath.Length - 1, 1) != "\\")
            {
                sCorrectedPath += "\\";
            }
            sCorrectedPath = sCorrectedPath.Replace("/", "\\");
            Path = sCorrectedPath;
            this.txtPath.Text = Path;
        }
        /// <summary>
        /// Opens the server URL through the shell; any failure is ignored. sServerURL stays empty
        /// until Listen has resolved the address.
        /// </summary>
        public void Browse()
        { 
            try
            {
            Process.Start(sServerURL);
            }
            catch {;}
        }
        /// <summary>
        /// Opens the displayed base directory through the shell; any failure is ignored.
        /// </summary>
        public void Explore()
        {
            try
            {
                Process.Start(this.txtPath.Text);
            }
            catch { ;}

        }
        public void SetDefaultFile(string sPath)
        {
            defaultFilePath=sPath;
        }
		/// <summary>
		/// If Listen has not created listenSocket yet, the Close call throws and the empty catch
		/// discards it. Handler threads that are already running carry on to completion.
		/// </summary>
		public void StopServer()
		{
			shutdown=true;
			WriteLog("Server is down.\r\n");
			try
			{
			listenSocket.Close();
			}
			catch
			{
			};
			this.PictureStopped.BringToFront();
			this.label.BringToFront();
			this.ButtonStart.Enabled=true;
			this.ButtonStop.Enabled=false;
		}
		/// <summary>
		/// Body of the server thread. Every resolved address is logged, but only the first is used
		/// for the URL and the bind; if the list is empty, ListAddress[0] throws inside the try and
		/// the exception is logged.
		/// </summary>
		private void Listen()
		{
            string ComputerName = "";
            ComputerName = System.Configuration.ConfigurationManager.AppSettings["ServerHostName"] ?? Dns.GetHostName();
            System.Net.IPHostEntry localhost = Dns.GetHostByName(ComputerName);
            System.Net.IPAddress[] ListAddress = localhost.AddressList;
            WriteLog("Address Count " + ListAddress.Length.ToString());
            for (int i = 0; i < ListAddress.Length;i++ )
            {
                WriteLog("Found Local IP " + ListAddress[i].ToString());
            }
			try
			{
                WriteLog("\r\nStarting server on " + ListAddress[0].ToString() + ":" + PortNumber.ToString());
                WriteLog("\r\nURL: http://" + ListAddress[0].ToString() + ":" + PortNumber.ToString());
                // This runs on the listening thread, so the box is set on the window's own thread.
                MethodInvoker showURL = delegate { this.textURL.Text = "http://" + ListAddress[0].ToString() + ":" + PortNumber.ToString(); };
                if (this.textURL.InvokeRequired) this.textURL.BeginInvoke(showURL); else showURL();
                sServerURL = "http://" + ListAddress[0].ToString() + ":" + PortNumber.ToString();

                // The socket is created as InterNetwork, so the bind succeeds only when the first
                // resolved address is IPv4; otherwise Bind throws and the catch below logs it.
                System.Net.IPAddress localaddr = System.Net.IPAddress.Parse(ListAddress[0].ToString());
                System.Net.IPEndPoint localEndPoint = new System.Net.IPEndPoint(localaddr, int.Parse(PortNumber.ToString()));
                System.Net.Sockets.Socket socket = listenSocket = new System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp);
                socket.Bind(localEndPoint);
                // Up to 20 pending connections may queue while the loop is handing off the
                // previous one.
                socket.Listen(20);
                shutdown = false;
                while (!shutdown)
				{
                    Socket newSocket = socket.Accept();
					if(newSocket.Connected)
					{
						// Taking the root per connection lets SetBaseDirectory change the served
						// folder while the server is running.
						sMyWebServerRoot=Path.ToString();
						lock(this)
						{
							listenThreadCount++;
							// newSocket is declared inside the loop, so each lambda captures its
							// own socket. Assigning it on the new thread sets that thread's copy
							// of the thread-static mySocket, which HandleConnection and
							// SendToBrowser then read.
							Thread ListenThread=new Thread(delegate() { mySocket = newSocket; HandleConnection(); });
							ListenThread.Start();
							ListenThread.Name=listenThreadCount.ToString();
							// A connection accepted during shutdown has its handler thread
							// interrupted and aborted straight after it starts.
							if(shutdown)
							{
								ListenThread.Interrupt();
								ListenThread.Abort();
							}
						}
					}
				}
			}
			catch(Exception ec)
			{
				WriteLog("An Exception Occurred while Listening :" + ec.ToString()  + "\r\n");
			}
		}
		public string GetServerURL()
		{
			return this.textURL.Text;
		}
		public string GetServerPath()
		{
			return this.txtPath.Text;
		}

		/// <summary>
		/// All diagnostics in the class, including per-send byte counts, go to standard output.
		/// </summary>
		public void WriteLog(string sLogText)
		{
            Console.WriteLine(sLogText);
		}
		/// <summary>
		/// Each call replaces log.xml in the web root with a document holding only this one entry.
		/// </summary>
		public void WriteLog3(string sLogText)
		{
			XmlDocument xmlDoc1 =new XmlDocument();
			xmlDoc1.LoadXml("<log genre='server' id='09-03-1972'><entry>" + sLogText + "</entry></log>");
			xmlDoc1.Save(sMyWebServerRoot + "log.xml");
		}
		/// <summary>
		/// Appends an entry to a daily file named from the day of the month, for example day 7
		/// gives "XML7.xml", so the same file name comes round again each month. Any exception,
		/// including save failures, is swallowed.
		/// </summary>
		public void WriteLog2(string sLogText)
		{
			try
			{
				string sFilePath=sMyWebServerRoot +"XML" + System.DateTime.Now.Day + ".xml";

				XmlDocument doc = new XmlDocument();
				// Keeps Load from fetching external resources named in the file.
				doc.XmlResolver = null;
				try {
					doc.Load(sFilePath);
				}
				catch ( FileNotFoundException )
				{
					// A missing file is created holding only an empty Root element and is then
					// loaded again.
					XmlTextWriter writer = new XmlTextWriter(sFilePath, System.Text.Encoding.UTF8);
					writer.Formatting = Formatting.Indented;
					writer.WriteProcessingInstruction("xml", "version='1.0' encoding='UTF-8'");
					writer.WriteStartElement("Root");
					writer.Close();
					doc.Load(sFilePath);
				}
			
				// Get root element of document
				XmlNode root = doc.DocumentElement;
			
				// Create new branch in document
				XmlElement child = doc.CreateElement("childNode");
				// Each entry is saved as childNode/SecondChildNode with Name="Value" and the log
				// text as content.
				XmlElement child2 = doc.CreateElement("SecondChildNode");
				XmlText text = doc.CreateTextNode("entry");
				text.Value=sLogText;
				root.AppendChild(child);
				child.AppendChild(child2);
				child2.SetAttribute("Name","Value");
				child2.AppendChild(text);
				text.Value=sLogText;
				// Save document
				doc.Save(sFilePath);
			}
			catch{;}
		}
		/// <summary>
		/// Sets the socket for the calling thread only, because mySocket is thread-static, and sets
		/// the root field for every thread.
		/// </summary>
		public void WebServer(Socket s,string Location)
		{
			// When the WebServer is called it accepts the connection
			mySocket=s;
			sMyWebServerRoot=Location;
		}
		/// <summary>
		/// This method accepts the file name as input and returns the MIME type
		/// of it
		/// </summary>
		/// <param name="fileName">Name of the file for which MIME type is required</param>
		/// <returns>MIME type as a string</returns>
		private string GetMimeType(string fileName)
		{
            if (fileName.EndsWith(".htm") || fileName.EndsWith(".html"))
            {
                return "text/html";
            }
            else if (fileName.EndsWith(".jpg") || fileName.EndsWith(".jpeg"))
            {
                return "image/jpeg";
            }
            else if (fileName.EndsWith(".png"))
            {
                return "image/png";
            }
            else if (fileName.EndsWith(".gif"))
            {
                return "image/gif";
            }
            else if (fileName.EndsWith(".txt"))
            {
                return "text/plain";
            }
            else
            {
                return "application/octet-stream";
            }
		}

		/// <summary>
		/// Counts the response and writes the header block. Example: "HTTP/1.1", "text/html", 120
		/// and " 200 OK" produce "HTTP/1.1 200 OK", the Server, Content-Type and Accept-Ranges
		/// lines, then "Content-Length: 120" followed by a blank line that ends the headers.
		/// </summary>
		private void SendHeader(string sHttpVersion,string sMIMEHeader,int iTotBytes, string sStatusCode)
		{
			//Program below is for calculatig how many request are being comeing to the server 
			// Each connection has its own thread: the count is taken under a lock and shown on the
			// window's own thread.
			lock(this) { requestCount=requestCount + 1; }
			MethodInvoker showCount = delegate { this.requestCountText.Text=requestCount.ToString(); };
			if (this.requestCountText.InvokeRequired) this.requestCountText.BeginInvoke(showCount); else showCount();
			// An empty MIME type becomes text/html, which the 404 replies rely on.
			if(sMIMEHeader.Length==0)
			{
				sMIMEHeader="text/html";
			}
			// if Mime type is not provided set default to text/html
            string sBuffer = "";
            sBuffer += sHttpVersion + sStatusCode + "\r\n";
            sBuffer = sBuffer + "Server: MyWebServer-b\r\n";
            sBuffer = sBuffer + "Content-Type: " + sMIMEHeader + "\r\n";
            sBuffer += "Accept-Ranges: bytes\r\n";
            sBuffer += "Content-Length: " + iTotBytes + "\r\n\r\n";
		
            Byte[] bSendData = Encoding.ASCII.GetBytes(sBuffer);
            WriteLog("HEADERSENT " + sBuffer);
            SendToBrowser(bSendData);
		}
		private void SendToBrowser(string sData)
		{
			SendToBrowser( Encoding.ASCII.GetBytes(sData));
		}
		/// <summary>
		/// Writes to the current thread's mySocket. Send exceptions are caught and logged and are
		/// not rethrown, so callers go on to close the socket as normal.
		/// </summary>
		private void SendToBrowser(Byte [] bSendData)
		{
			int numBytes=0;
			try
			{
				if(mySocket.Connected)
				{
					if((numBytes=mySocket.Send(bSendData,bSendData.Length,0))==-1)
					{
						WriteLog("Socket Error cannot Send Packet\r\n");
					}
					else
					{
						WriteLog("No. of bytes send " + numBytes + "\r\n");
					}
				}
				else
				{
					WriteLog("Connection Dropped....");
				}
			}
			catch(Exception e)
			{
				WriteLog("Error Occurred : " + e + "\r\n");

			}
		
		}

		// The functions below is handling thread services it is the main program
		public void HandleConnection()
		{
			int iStartPos=0;
			string sFromBrowser;
			string sPhysicalFilePath;
			string sErrorMessage;
			string sFilename="";
			string sMyWebServerRoot="";
			try
			{
				// We create a byte buffer which holds infomation given by the browser
				Byte[] bReceive=new Byte[1024];
				// In the socket object we receive the request 
				mySocket.Receive(bReceive,bReceive.Length,0);
				//Then we convert into string to run an operations on it
				string sBuffer=Encoding.ASCII.GetString(bReceive);
				if(sBuffer.Length>5)
				{
					//Step first we take a string as parameter and we return a string
					string sRequest=sBuffer;
					//Split request into string array so we can process it
					string[] p_sLines = sRequest.Split(new char[]{' '});
					// The method is the text before the first space, for example "GET".
					string sMethod=Convert.ToString(p_sLines[0]);

					switch(sMethod)
					{
							//Later to process other request types such as POST or HEAD
						case "GET":
							WriteLog("GETREQUEST\t" + sBuffer );
							// Example: for "GET /docs/a.htm HTTP/1.1", sHTTP is the 8 characters
							// "HTTP/1.1" and sFromBrowser is "/docs/a.htm", so firstSpace is 0,
							// lastSpace is 5 and sFilename is "a.htm".
							iStartPos=sBuffer.IndexOf("HTTP",1);
							string sHTTP=sBuffer.Substring(iStartPos,8);
							sFromBrowser=sBuffer.Substring(sMethod.Length,iStartPos-sMethod.Length).Trim();
							sFromBrowser =sFromBrowser.Replace("..","");
							int firstSpace=sFromBrowser.IndexOf("/");
							int lastSpace=sFromBrowser.LastIndexOf("/");
							sFilename=sFromBrowser.Substring(lastSpace+1,sFromBrowser.Length-lastSpace-1);

							// A tricky code down I believe to process a files
							// It sets a default name to open if no name specified 
							//
							if(sFilename.IndexOf(".")<1 && sFilename.EndsWith("/")==false)
							{
								sFilename += "/";
							}
							if (sFilename=="/")
							{
								sFilename=defaultFilePath;
							}
							if(firstSpace!=lastSpace)
							{
								// In the example, Substring(1, 5) gives "docs/" and then "docs\",
								// so the mapped path becomes root + "docs\" + "a.htm".
								sMyWebServerRoot=sFromBrowser.Substring(firstSpace+1,lastSpace).Replace("/","\\");
							}
							else
							{
								sMyWebServerRoot="";
							}
							sPhysicalFilePath=this.sMyWebServerRoot + sMyWebServerRoot;
                            // In override mode the mapped file is read directly, before the root
                            // and existence checks below. If the open fails, the outer catch only
                            // closes the socket.
                            if (overrideResponse)
                            {
                                string sTryMimeType = GetMimeType(sFilename);
                                string sOverrideFile = sPhysicalFilePath + sFilename;
                                FileStream fs = new FileStream(sOverrideFile, FileMode.Open, FileAccess.Read, FileShare.Read);
                                BinaryReader reader = new BinaryReader(fs);
                                byte[] bytes = new byte[fs.Length];
                                bytes = reader.ReadBytes((int)fs.Length);
                                int iTotBytes = (int)fs.Length;
                                reader.Close();
                                fs.Close();

                                // Send the headers
                                SendHeader(sHTTP, sTryMimeType, iTotBytes, " 200 OK");
                                // Send the file contents
                                SendToBrowser(bytes);

                                mySocket.Close();
                                WriteLog("OVERRIDE COMPLETE");
                                return;
                            }
							// This branch runs when "/" was requested and defaultFilePath is
							// empty, because the "/" substitution above copies the empty default
							// into sFilename.
							if(sFilename.Length==0 && sFilename=="")
							{
                                // check to see if the default doc is null

                                if (defaultFilePath == "")
                                {
                                    UpdateRequestText(sFromBrowser, "DefaultNoFile");
                                    sErrorMessage = "<H2>Error!! No Default File Name Specified</H2>";
                                    SendHeader(sHTTP, "", sErrorMessage.Length, " 404 Not Found");
                                    SendToBrowser(sErrorMessage);
                                    WriteLog("SENDTOBROWSER COMPLETE");
                                    mySocket.Close();
                                    return;
                                }
                                else
                                {
                                    UpdateRequestText(sFromBrowser, "DefaultFile");
                                    sFilename = defaultFilePath;
                                    string sTryMimeType = GetMimeType(sFilename);
                                    FileStream fs = new FileStream(sFilename, FileMode.Open, FileAccess.Read, FileShare.Read);
                                    BinaryReader reader = new BinaryReader(fs);
                                    byte[] bytes = new byte[fs.Length];
                                    bytes = reader.ReadBytes((int)fs.Length);
                                    int iTotBytes = (int)fs.Length;
                                    reader.Close();
                                    fs.Close();

                                    // Send the headers
                                    SendHeader(sHTTP, sTryMimeType, iTotBytes, " 200 OK");
                                    // Send the file contents
                                    SendToBrowser(bytes);

                                    WriteLog("SENDTOBROWSER DEFAULTFILE COMPLETE");
                                    mySocket.Close();
                                    return;
                                }
                            }

                            string sMimeType = GetMimeType(sFilename);
                            sPhysicalFilePath = sPhysicalFilePath + sFilename;
                            // Percent escapes are decoded after mapping, so "my%20page.htm" is
                            // looked up as "my page.htm".
                            sPhysicalFilePath = HttpUtility.UrlDecode(sPhysicalFilePath);
							// A path that resolves outside the root is handled the same way as a
							// file that does not exist.
							if(!IsInsideRoot(sPhysicalFilePath) || System.IO.File.Exists(sPhysicalFilePath.Replace("\\","/"))==false)
							{
								if(defaultFilePath=="")
								{
									UpdateRequestText(sFromBrowser,"FileNoPath");
									sErrorMessage="<H2>404 Error! File Does Not Exist...</H2>";
									// The HTML body is ASCII, so its character count equals the
									// byte count sent as Content-Length.
									SendHeader(sHTTP,"",sErrorMessage.Length," 404 Not Found");
									SendToBrowser(sErrorMessage);
									WriteLog("File Not found\r\n");
                                    WriteLog("FILENOTFOUND COMPLETE");
									mySocket.Close();
									return;
								}
								else
								{
									// HANDLE A 404 DEFAULT

									UpdateRequestText(sFromBrowser,"FileMissing");
									// A default without a folder is taken from the web root, as for "/".
									sFilename=System.IO.Path.Combine(this.sMyWebServerRoot, defaultFilePath);
									// Path.Combine returns defaultFilePath unchanged when it is
									// rooted; otherwise the file is taken from the web root. The
									// reply status is 200.
									string sTryMimeType=GetMimeType(sFilename);

									// Open the file and send it as response
									FileStream fs=new FileStream(sFilename,FileMode.Open,FileAccess.Read,FileShare.Read);
									BinaryReader reader=new BinaryReader(fs);
									byte[] bytes=new byte[fs.Length];
									bytes=reader.ReadBytes((int)fs.Length);
									int iTotBytes=(int)fs.Length;
									reader.Close();
									fs.Close();

									// Send the headers
									SendHeader(sHTTP, sTryMimeType, iTotBytes, " 200 OK");
									// Send the file contents
									SendToBrowser(bytes);

									WriteLog("FILEMISSING COMPLETE");
									mySocket.Close();
									return;
								}
							}
							else
							{
								// The normal case: the file exists inside the root and is sent
								// with the MIME type taken from its extension.
								UpdateRequestText(sFromBrowser,"File");

								// open the file in open readable mode and send it as response
								FileStream fs=new FileStream(sPhysicalFilePath,FileMode.Open,FileAccess.Read,FileShare.Read);
								BinaryReader reader=new BinaryReader(fs);
								byte[] bytes=new byte[fs.Length];
								bytes=reader.ReadBytes((int)fs.Length);
								int iTotBytes=(int)fs.Length;
								reader.Close();
								fs.Close();

                                // Send the headers
                                SendHeader(sHTTP, sMimeType, iTotBytes, " 200 OK");
                                // Send the file contents
                                SendToBrowser(bytes);

                                WriteLog("FILE COMPLETE");
                                mySocket.Close();
                                return;
							}
						// These methods return without sending a response or closing the socket.
						case "OPTIONS":
						case "HEAD":
						case "POST":
						case "PUT":
						case "DELETE":
						case "TRACE":
						case "CONNECT":
							return;
					}


					// Reached only for method words not listed in the switch.
					WriteLog("Method is not supported in this version.\r\n");
					mySocket.Close();

				} // End of if(sBuffer.Length>5)
			}
			catch
			{
				// Any failure in parsing, file access or sending ends with the connection being
				// closed and nothing more sent.
				mySocket.Close();
			}
		}

		/// <summary>
		/// Returns the path unchanged; a subclass can override it.
		/// </summary>
		public virtual string GetGeneratedFile(string RequestFilePath)
		{
			return RequestFilePath;
		}
		/// <summary>
		/// Compares full paths. The separator appended to the root keeps "C:\site" from matching
		/// "C:\site2\x". An empty root means the current directory, and any GetFullPath exception
		/// returns false.
		/// </summary>
		private bool IsInsideRoot(string sFilePath)
		{
			try
			{
				string sRoot = System.IO.Path.GetFullPath(string.IsNullOrEmpty(this.sMyWebServerRoot) ? "." : this.sMyWebServerRoot);
				if (!sRoot.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()))
				{
					sRoot += System.IO.Path.DirectorySeparatorChar;
				}
				string sFull = System.IO.Path.GetFullPath(sFilePath);
				return sFull.StartsWith(sRoot, StringComparison.OrdinalIgnoreCase);
			}
			catch
			{
				return false;
			}
		}
		/// <summary>
		/// With suppression on, a request is dropped when its text already appears anywhere in
		/// requestText; this is a substring test, so "/a" is dropped once "/ab" is logged. Entries
		/// look like "File-/docs/a.htm|".
		/// </summary>
		public void UpdateRequestText(string sRequest,string RequestType)
		{
			if(bufferText)
			{
				if(suppressDuplicateRequests)
				{
					if(requestText.IndexOf(sRequest)!=-1)
					{
						if(!suppressDuplicateRequests)
						{
							requestText=requestText + "Dup"+ RequestType + "-" + sRequest + "|";
						}
					}
					else
					{
						requestText=requestText + RequestType + "-" + sRequest + "|";
					}
				}
				else
				{
					requestText=requestText + RequestType + "-" + sRequest + "|";
				}
			}


		}
		/// <summary>
		/// Returns the buffered entries with every "GET /" removed, then empties the buffer, so
		/// each entry is handed out only once.
		/// </summary>
		public string GetRequestText()
		{
			if(requestText=="")
			{
				return "";
			}
			else
			{
				string sReply=requestText;
				sReply=sReply.Replace("GET /","");
				requestText="";
				return sReply;
			}
		}
		/// <summary>
		/// Attached to Load in InitializeComponent; it does nothing.
		/// </summary>
		private void WebServerControl_Load(object sender, EventArgs e)
		{
		
		}
	}
}
