// Stands in for the Priretro portal (the franchise system's web portal that 011's PortalHelper and
// PriretroClient talk to), which cannot be had here. A small HTTP server on 127.0.0.1 answering the
// calls the client makes: logon with a session cookie, logoff, the supplier feed
// (/irj/go/km/docs/Stammdaten/Kataloge/RSS/Lieferanten.rss.xml) built from the suppliers the caller
// adds, and downloads (GET, DELETE) of documents the caller adds. Point the client at it with the
// environment variable PRIRETRO_PORTAL_ROOTURL (or the app setting PriretroPortalRootURL) = RootUrl.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Xml;

namespace EM3.Stubs.PriretroPortal
{
	public sealed class PriretroPortalServer : IDisposable
	{
		public const string LogonPath = "/irj/servlet/prt/portal/prtroot/com.sap.portal.navigation.portallauncher.default";
		public const string LogoffPath = "/irj/servlet/prt/portal/prtroot/com.sap.portal.dsm.Terminator";
		public const string SupplierFeedPath = "/irj/go/km/docs/Stammdaten/Kataloge/RSS/Lieferanten.rss.xml";
		private const string SessionCookie = "MYSAPSSO2";

		private readonly string _user;
		private readonly string _password;
		private readonly List<string[]> _suppliers = new List<string[]>();
		private readonly Dictionary<string, byte[]> _documents = new Dictionary<string, byte[]>(StringComparer.Ordinal);
		private readonly HashSet<string> _sessions = new HashSet<string>();
		private readonly object _lock = new object();
		private HttpListener _listener;
		private Thread _thread;
		private int _logons;

		public PriretroPortalServer(string user, string password)
		{
			_user = user;
			_password = password;
		}

		/// <summary>Root address, e.g. http://127.0.0.1:41234 (after Start).</summary>
		public Uri RootUrl { get; private set; }

		/// <summary>Sessions logged on and not yet logged off.</summary>
		public int OpenSessions { get { lock (_lock) return _sessions.Count; } }

		/// <summary>Successful logons so far.</summary>
		public int Logons { get { lock (_lock) return _logons; } }

		/// <summary>Adds a supplier to the supplier feed (one item: title Name1, description Name2 and Name3 on two lines).</summary>
		public void AddSupplier(string name1, string name2, string name3)
		{
			lock (_lock) _suppliers.Add(new[] { name1 ?? "", name2 ?? "", name3 ?? "" });
		}

		/// <summary>Adds a document served under the given absolute path (e.g. /irj/go/km/docs/Stammdaten/x.csv).</summary>
		public void AddDocument(string path, byte[] content)
		{
			lock (_lock) _documents[path] = content;
		}

		/// <summary>Starts listening on a free port of 127.0.0.1 (or the given one) and returns RootUrl.</summary>
		public Uri Start(int port = 0)
		{
			if (port == 0)
			{
				TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
				probe.Start();
				port = ((IPEndPoint)probe.LocalEndpoint).Port;
				probe.Stop();
			}
			RootUrl = new Uri("http://127.0.0.1:" + port);
			_listener = new HttpListener();
			_listener.Prefixes.Add(RootUrl.AbsoluteUri);
			_listener.Start();
			_thread = new Thread(Serve) { IsBackground = true, Name = "PriretroPortal" };
			_thread.Start();
			return RootUrl;
		}

		public void Dispose()
		{
			if (_listener == null) return;
			_listener.Close();
			_thread.Join(5000);
			_listener = null;
		}

		private void Serve()
		{
			while (true)
			{
				HttpListenerContext context;
				try
				{
					context = _listener.GetContext();
				}
				catch (Exception)
				{
					return; // listener closed
				}
				try
				{
					Answer(context.Request, context.Response);
				}
				catch (Exception ex)
				{
					try { Reply(context.Response, 500, "text/plain", Encoding.UTF8.GetBytes(ex.Message)); } catch (Exception) { }
				}
			}
		}

		private void Answer(HttpListenerRequest request, HttpListenerResponse response)
		{
			string path = request.Url.AbsolutePath;
			Cookie cookie = request.Cookies[SessionCookie];
			string session = cookie == null ? null : cookie.Value;
			bool loggedOn;
			lock (_lock) loggedOn = session != null && _sessions.Contains(session);

			if (request.HttpMethod == "POST" && path == LogonPath)
			{
				Dictionary<string, string> form = ReadForm(request);
				bool valid = form.ContainsKey("j_user") && form["j_user"] == _user
					&& form.ContainsKey("j_password") && form["j_password"] == _password;
				if (!valid)
				{
					Reply(response, 200, "text/html", Page("<form name=\"logonform\" method=\"post\"><input name=\"j_user\"/><input name=\"j_password\" type=\"password\"/></form><p>Benutzer-ID oder Kennwort ist falsch.</p>"));
					return;
				}
				if (!loggedOn)
				{
					session = Guid.NewGuid().ToString("N");
					lock (_lock) { _sessions.Add(session); _logons++; }
					response.Headers.Add(HttpResponseHeader.SetCookie, SessionCookie + "=" + session + "; path=/");
				}
				Reply(response, 200, "text/html", Page("<form name=\"logoffform\" method=\"post\" action=\"" + LogoffPath + "\"><input name=\"logout_submit\" value=\"true\"/></form>"));
				return;
			}
			if (request.HttpMethod == "POST" && path == LogoffPath)
			{
				if (loggedOn) lock (_lock) _sessions.Remove(session);
				Reply(response, 200, "text/html", Page("<p>Abgemeldet.</p>"));
				return;
			}
			if (!loggedOn)
			{
				Reply(response, 401, "text/plain", Encoding.UTF8.GetBytes("Nicht angemeldet."));
				return;
			}
			if (request.HttpMethod == "GET" && path == SupplierFeedPath)
			{
				Reply(response, 200, "text/xml; charset=utf-8", SupplierFeed());
				return;
			}
			byte[] content;
			lock (_lock) _documents.TryGetValue(path, out content);
			if (content == null)
			{
				Reply(response, 404, "text/plain", Encoding.UTF8.GetBytes("Nicht gefunden: " + path));
			}
			else if (request.HttpMethod == "GET")
			{
				Reply(response, 200, "application/octet-stream", content);
			}
			else if (request.HttpMethod == "DELETE")
			{
				lock (_lock) _documents.Remove(path);
				Reply(response, 204, null, new byte[0]);
			}
			else
			{
				Reply(response, 405, "text/plain", new byte[0]);
			}
		}

		private byte[] SupplierFeed()
		{
			MemoryStream stream = new MemoryStream();
			XmlWriterSettings settings = new XmlWriterSettings { Encoding = new UTF8Encoding(false) };
			using (XmlWriter writer = XmlWriter.Create(stream, settings))
			{
				writer.WriteStartElement("rss");
				writer.WriteAttributeString("version", "2.0");
				writer.WriteStartElement("channel");
				writer.WriteElementString("title", "Lieferanten");
				writer.WriteElementString("description", "Kataloge der Lieferanten");
				writer.WriteElementString("pubDate", DateTime.UtcNow.ToString("r"));
				lock (_lock)
				{
					foreach (string[] supplier in _suppliers)
					{
						writer.WriteStartElement("item");
						writer.WriteElementString("title", supplier[0]);
						writer.WriteElementString("description", supplier[1] + "\n" + supplier[2]);
						writer.WriteElementString("pubDate", DateTime.UtcNow.ToString("r"));
						writer.WriteEndElement();
					}
				}
				writer.WriteEndElement();
				writer.WriteEndElement();
			}
			return stream.ToArray();
		}

		private static Dictionary<string, string> ReadForm(HttpListenerRequest request)
		{
			Dictionary<string, string> form = new Dictionary<string, string>();
			string body;
			using (StreamReader reader = new StreamReader(request.InputStream, Encoding.ASCII))
				body = reader.ReadToEnd();
			foreach (string pair in body.Split('&'))
			{
				int eq = pair.IndexOf('=');
				if (eq > 0) form[WebUtility.UrlDecode(pair.Substring(0, eq))] = WebUtility.UrlDecode(pair.Substring(eq + 1));
			}
			return form;
		}

		private static byte[] Page(string body)
		{
			return Encoding.UTF8.GetBytes("<html><head><title>Priretro Portal</title></head><body>" + body + "</body></html>");
		}

		private static void Reply(HttpListenerResponse response, int status, string contentType, byte[] content)
		{
			response.StatusCode = status;
			if (contentType != null) response.ContentType = contentType;
			response.ContentLength64 = content.Length;
			response.OutputStream.Write(content, 0, content.Length);
			response.Close();
		}
	}
}
