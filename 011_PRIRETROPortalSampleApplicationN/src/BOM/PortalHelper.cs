using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Xml;

using PRIRETRO.PortalSampleApplication.NET.MessageBody;
using PRIRETRO.PortalSampleApplication.NET.RssFeeds;

namespace PRIRETRO.PortalSampleApplication.NET.BOM
{
	/// <summary>
	/// Hilfsklasse für die Portal-Interaktion mit dem .NET-FRAMEWORK
	/// </summary>
	public class PortalHelper
	{
		#region ServletUploadType
		/// <summary>
		/// Enumeration für die verschiedenen ServletUploadType-Upload-Servlets
		/// </summary>
		public enum ServletUploadType {
			NOS,
			SalesReport,
			InventoryReport
		}
		#endregion

		#region Attributes
		/// <summary>
		/// Interne Variable für das zentrale Konfigurations-Objekt
		/// </summary>
		private AppSettings _settings;
		
		/// <summary>
		/// Interne Variable für den Benutzernahemn
		/// </summary>
		private string _username;

		/// <summary>
		/// Interne Variable für das Passwort
		/// </summary>
		private string _password;
		#endregion
		
		#region Constructors
		/// <summary>
		/// Konstruktor, um ein Objekt für die Funktionalität mit dem Portal zu erzeugen
		/// </summary>
		/// <param name="username">Benutzername für das Portal (Registrierungsname)</param>
		/// <param name="password">Passwort für das Portal</param>
		public PortalHelper(string username, string password)
		{
			this._username = username;
			this._password = password;
			this._settings = AppSettings.GetInstance();
		}
		#endregion

		#region Methodsgedu
		/// <summary>
		/// Methode, um zu prüfen, ob das Login gelingt.
		/// </summary>
		/// <returns>Gibt zurück, ob das Ein und Ausloggen gelingt</returns>
		public bool CheckLogon()
		{
			PortalSession session = this.openSession(this._username, this._password);
			if (session != null)
			{
				this.closeSession(session);
				return true;
			}
			else
			{
				return false;
			}
		}
		
		/// <summary>
		/// Methode zum Upload einer Datei an eines der 3 Export-Servlets
		/// </summary>
		/// <param name="fullLocalFilename">Vollqualifizierter Dateiname, von dem Hochgeladen werden soll</param>
		/// <param name="servletUploadType">
		/// ServletUploadType zum Upload
		/// </param>
		/// <returns>Erfolg des Uploads</returns>
		public bool ServletUpload(string fullLocalFilename, PortalHelper.ServletUploadType servletUploadType)
		{
			Uri uri;
			// bestimme den ServletURI anhand des übergebenen uploadTypes
			switch (servletUploadType)
			{
				case PortalHelper.ServletUploadType.NOS:
					uri = this._settings.Portal_OrderUploadURL;
					break;
				case PortalHelper.ServletUploadType.SalesReport:
					uri = this._settings.Portal_SalesreportUploadURL;
					break;
				case PortalHelper.ServletUploadType.InventoryReport:
					uri = this._settings.Portal_InventoryReportUploadURL;
					break;
				default:
					throw new ArgumentOutOfRangeException("servletUploadType", "unbekannter ServletUploadType");
			}
			
			// rufe die ServletUpload-Methode mit der entsprechend übergebenen URI-Adresse auf
			return this.ServletUpload(fullLocalFilename, uri);
		}

		/// <summary>
		/// Methode zum Upload einer Datei an einen Portal-Servlet.
		/// </summary>
		/// <param name="fullLocalFilename">Vollqualifizierter Dateiname, von dem Hochgeladen werden soll</param>
		/// <param name="servletURI">(Vollqualifizierte) URI-Adresse auf den Upload-Servlet</param>
		/// <returns>Erfolg des Uploads</returns>
		public bool ServletUpload(string fullLocalFilename, Uri servletURI)
		{
			if (!File.Exists(fullLocalFilename))
			{
				throw new ArgumentException("Datei existiert nicht", "fullLocalFilename");
			}
			
			bool result = false;
			
			// Login im Portal
			PortalSession session = this.openSession(this._username, this._password);
			if (session != null)
			{
				MultiPartMsgBody msgBody = new MultiPartMsgBody();
				msgBody.AddFileParameter("UploadFile", fullLocalFilename);
				
				// Datei-Upload
				HttpWebResponse response = this.sendRequest("POST", servletURI, msgBody, session);
				if (this.isResponseOK(response))
				{
					try
					{
						// Rückmeldung des Servlets auswerten -> Erfolg?
						XmlDocument xmlDoc = new XmlDocument();
						xmlDoc.XmlResolver = null;
						xmlDoc.Load(response.GetResponseStream());
						
						XmlNode returnCodeNode = xmlDoc.SelectSingleNode("./FileUpload/ReturnCode");
						if (returnCodeNode != null)
						{
							result = returnCodeNode.InnerText.Equals("0");
						}
					}
					finally
					{
						// HttpResponse wird in jedem Fall geschlossen
						response.Close();
					}
				}
			}
			
			// Logout im Portal
			this.closeSession(session);

			return result;
		}
		
		/// <summary>
		/// Methode zum Holen und Herunterladen eines RSS-Feeds vom Portal.
		/// </summary>
		/// <param name="rssFeedURL">Portal-URL (Adresse) zum herunterladenden RSS-Feed</param>
		/// <returns>RssFeed-Objekt mit den RSS-Feed-Daten</returns>
		public RssFeed DownloadRssFeed(string rssFeedURL)
		{
			return this.DownloadRssFeed(new Uri(rssFeedURL, UriKind.Absolute));
		}
		
		/// <summary>
		/// Methode zum Holen und Herunterladen eines RSS-Feeds vom Portal.
		/// </summary>
		/// <param name="rssFeedURI">Portal-URI (Adresse) zum herunterladenden RSS-Feed</param>
		/// <returns>RssFeed-Objekt mit den RSS-Feed-Daten</returns>
		public RssFeed DownloadRssFeed(Uri rssFeedURI)
		{
			if (rssFeedURI == null || rssFeedURI.AbsoluteUri.Equals(""))
			{
				return null;
			}
			
			// RssFeed-Objekt, das zurueckgeliefert wird
			RssFeed rssFeed = null;

			// Stream, in den RssFeed downgeloaded wird
			MemoryStream feedStream = new MemoryStream();
			
			// Überprüfung, ob der RSS-Feed downgeloaded werden konnte
			if (this.DownloadFile(rssFeedURI, feedStream))
			{
				// hole Stream als XmlDocument
				feedStream.Seek(0, SeekOrigin.Begin);
				XmlDocument rssFeedXmlDocument = new XmlDocument();
				rssFeedXmlDocument.XmlResolver = null;
				rssFeedXmlDocument.Load(feedStream);
				
				// erstelle RssFeed-Objekt
				rssFeed = new RssFeed(rssFeedXmlDocument);
				
				feedStream.Close();
			}
			
			// gebe RssFeed-Objekt zurück
			return rssFeed;
		}

		/// <summary>
		/// Methode zum Herunterladen einer Datei vom Portal an eine bestimmte Adresse.
		/// </summary>
		/// <param name="downloadURL">Portal-URI (Adresse) der herunterzuladenden Datei</param>
		/// <param name="outputStream">Ausgabe-Stream der heruntergeladenen Daten</param>
		/// <returns>Erfolg des Downloads</returns>
		public bool DownloadFile(Uri downloadURL, Stream outputStream)
		{
			return this.DownloadFile(downloadURL, outputStream, false);
		}
		
		/// <summary>
		/// Methode zum Herunterladen einer Datei vom Portal an eine bestimmte Adresse.
		/// </summary>
		/// <param name="downloadURL">Portal-URI (Adresse) der herunterzuladenden Datei</param>
		/// <param name="outputStream">Ausgabe-Stream der heruntergeladenen Daten</param>
		/// <param name="deleteAfterDownload">ob die Datei direkt nach dem Download am Portal-Server wieder zu löschen ist (nur für NOS, OrdRsp und DesAdv sinnvoll!)</param>
		/// <returns>Erfolg des Downloads</returns>
		public bool DownloadFile(Uri downloadURL, Stream outputStream, bool deleteAfterDownload)
		{
			if (downloadURL == null || downloadURL.AbsoluteUri.Equals(""))
			{
				return false;
			}
			if (outputStream == null)
			{
				throw new ArgumentNullException("outputStream");
			}
			if (!outputStream.CanWrite)
			{
				throw new ArgumentException("Dem übergebenen outputStream können keinen Daten hinzugefügt werden!", "outputStream");
			}

			// Erfolg des Downloads/Rückgabewert der Methode
			bool result = false;
			
			// Login im Portal
			PortalSession session = this.openSession(this._username, this._password);
			if (session != null)
			{
				// Datei-Download
				HttpWebResponse response = this.sendRequest("GET", downloadURL, null, session);
				if (this.isResponseOK(response))
				{
		            BinaryReader br = new BinaryReader(response.GetResponseStream());
		            byte[] buffer = new byte[2048];
		            while (true)
		            {
		                int cnt = br.Read(buffer, 0, buffer.Length);
		                if (cnt <= 0)
		                {
		                    break;
		                }
		                outputStream.Write(buffer, 0, cnt);
		            }
		            outputStream.Flush();
		            br.Close();
		            response.Close();
		            
		            result = true;
		            
		            // falls enthalten, lösche den korrespondierenden Entsprechenung am Portal
		            if (deleteAfterDownload)
		            {
		            	this.deletePortalFile(downloadURL, session);
		            }
				}
			}
			
			// Logout im Portal
			this.closeSession(session);
			
			return result;
		}

		/// <summary>
		/// Methode zum Holen von Ordner-Inhalten (-Dateien-Liste) vom Portal.
		/// </summary>
		/// <param name="portalFolderURL">Portal-URL (Adresse) vom Ordner, dessen Inhalt geholt werden soll</param>
		/// <returns>Liste vom Ordner-Inhalt</returns>
		public List<String> GetFolderContent(Uri portalFolderURL)
		{
			List<String> contentList = new List<String>();

			// Ueberpruefung, ob der URI auch angegeben ist
			if (portalFolderURL == null || portalFolderURL.AbsoluteUri.Equals(""))
			{
				return contentList;
			}

			// Login im Portal
			PortalSession session = this.openSession(this._username, this._password);
			if (session == null)
			{
				return contentList;
			}

			// "spezielles XML-WebDAV-Dokument", das unbedingt gesendet werden muss, sonst gibt einem der Webserver
			// nur minimale (unbrauchbare) Ordnerinfos zurueck.
			string propFindBodyContent = "<?xml version=\"1.0\"?><D:propfind xmlns:D=\"DAV:\"><D:prop><D:getcontentlength/><D:getcontenttype/></D:prop></D:propfind>";
			RawDataMsgBody propFindMsgBody = new RawDataMsgBody();
			propFindMsgBody.SetContent(propFindBodyContent);
			propFindMsgBody.ContentType = "text/xml";
			
			// erstelle PROPFIND-Request und füge an diesen noch den "Depth"-Header an, um zu sagen, wie tief der Content durchsucht werden
			// soll (Anzahl der Verzeichnisse tief unter dem angegebenen Request-URI)
			HttpWebRequest propFindRequest = this.createRequest("PROPFIND", portalFolderURL, null, session);
			if (propFindRequest != null)
			{
				try
				{
					propFindRequest.Headers.Add("Depth", "1");
					propFindRequest.ContentType = propFindMsgBody.GetContentType();
					Stream postStream = propFindRequest.GetRequestStream();
					byte[] output = propFindMsgBody.GetMessageBody();
					postStream.Write(output, 0, output.Length);
					postStream.Close();
				}
				catch (Exception)
				{
					propFindRequest = null;
				}
			}

			// sende Request an Server
			HttpWebResponse response = this.sendRequest(propFindRequest);
			// wenn PROPFIND gelungen ist, "interpretiere Response", ansonsten schließe die Request einfach
			if (this.isResponseOK(response) && (int)response.StatusCode == 207)
			{
				// "interpretiere Response": extrahiere Dateiliste aus XML-Daten
				XmlDocument responseXML = new XmlDocument();
				responseXML.XmlResolver = null;
				responseXML.Load(response.GetResponseStream());
				
				XmlNamespaceManager nsmgr = new XmlNamespaceManager(responseXML.NameTable);
				nsmgr.AddNamespace("D", "DAV:");
				
				XmlNodeList responseNodes = responseXML.SelectNodes("//./D:response[D:propstat/D:prop/D:getcontentlength]", nsmgr);
				foreach(XmlNode responseNode in responseNodes)
				{
					if (responseNode.SelectSingleNode("D:propstat/D:prop/D:getcontentlength", nsmgr).FirstChild != null)
					{
						string filename = responseNode.SelectSingleNode("D:href", nsmgr).FirstChild.Value;
						if (filename.LastIndexOf("/") > 0)
						{
							filename = filename.Substring(filename.LastIndexOf("/") + 1);
						}
						
						contentList.Add(filename);
					}
				}
				
				response.Close();
			}
			
			// Logout im Portal
			this.closeSession(session);
			
			// gebe Ordner-Inhaltsliste zurück
			return contentList;
		}
		
		/// <summary>
		/// Methode, um am Portal-Server eine Datei zu löschen
		/// </summary>
		/// <param name="deleteURI">Portal-URI-Adresse, die gelöscht werden soll</param>
		/// <param name="session">aktuelle, bestehende PortalSession</param>
		private void deletePortalFile(Uri deleteURI, PortalSession session)
		{
			if (session != null)
			{
				HttpWebResponse response = this.sendRequest("DELETE", deleteURI, null, session);
				if (response != null)
				{
					response.Close();
				}
			}
		}
		
		/// <summary>
		/// Methode zum Login in das Portal.
		/// </summary>
		/// <param name="username">Benutzernamen im Portal (Registrierungsname)</param>
		/// <param name="password">Passwort im Portal (Registrierungsname)</param>
		/// <returns>Bei erfolgreichen Login PortalSession-Objekt (in dem SSO-Cookies hinterlegt sind), ansonsten null (also bei Login-Fehler)</returns>
		private PortalSession openSession(string username, string password)
		{
			try
			{
				PortalSession session = null;

				// Nachricht, die an den Logon-Servlet gesendet wird
				UrlEncodedMsgBody logonMsgBody = new UrlEncodedMsgBody();
				logonMsgBody.AddParameter("j_user", username);
				logonMsgBody.AddParameter("j_password", password);
				logonMsgBody.AddParameter("login_submit", "on");
				
				// 1. Request absenden - Logindaten werden an den SSO-Server gesendet (AllowAutoRedirect ist false)
				HttpWebResponse response = this.sendRequest("POST", this._settings.Portal_Logon_URL, logonMsgBody, null, false);
				// Test, ob Request korrekt ausgefuehrt wurde (mit Code=302 wird es auch gültig zurückgeliefert!)
				if (this.isResponseOK(response) || ((int)response.StatusCode).Equals(302))
				{
					session = new PortalSession(response.Cookies);
					response.Close();
				}
				
				// 2. Request absenden - Redirect
				response = this.sendRequest("POST", this._settings.Portal_Logon_URL, logonMsgBody, session);
				if (this.isResponseOK(response))
				{
					// Content auswerten, Test, ob Login Erfolg hat
					string ret = new StreamReader(response.GetResponseStream()).ReadToEnd();
					string strIndexOfLogonTest = "logoffform";
					if (ret.ToLower().IndexOf(strIndexOfLogonTest) <= 0)
					{
						session = null;
					}
					response.Close();
				}

				return session;
			}
			catch (Exception)
			{
				return null;
			}
		}
		
		/// <summary>
		/// Methode zum Logout im Portal.
		/// </summary>
		/// <param name="session">Aktuell bestehende PortalSession mit dem Cookie</param>
		/// <returns>Logout erfolgreich (true) oder nicht (false)</returns>
		private bool closeSession(PortalSession session)
		{
			if (session == null)
			{
				return true;
			}
			
			UrlEncodedMsgBody logoffMsgBody = new UrlEncodedMsgBody();
			logoffMsgBody.AddParameter("logout_submit", "true");
			
			HttpWebResponse response = this.sendRequest("POST", this._settings.Portal_Logoff_URL, logoffMsgBody, session);
			if (response == null)
			{
				return false;
			}

			if (this.isResponseOK(response))
			{
				// unbedingt schließen, da die Zeit am Server nur sehr beschränkt zur Verfuegung steht
				response.Close();
				
				return true;
			}
			else
			{
				// unbedingt schließen, da die Zeit am Server nur sehr beschränkt zur Verfuegung steht
				response.Close();

				return false;
			}
		}
		
		/// <summary>
		/// Methode, die einen HttpWebRequest mit dem übergebenen Request-TYP zum übergebenen URL erstellt, diesen ausführt
		/// und die entsprechende HttpWebResponse zurückliefert.
		/// </summary>
		/// <param name="Method">von dem "erstellten" Request zu verwendender Http-Method-Typ (u.a. GET, POST, ...)</param>
		/// <param name="URL">URL vom "erstellten" Request der aufgerufen wird</param>
		/// <param name="MsgBody">MessageBody mit den mitzuschickenden Http-Request-Daten</param>
		/// <param name="Session">Http-SessionContext, in dem gewisse Daten beinhaltent sind (wie z.B. Sessions)</param>
		/// <returns>HttpWebResponse vom Request</returns>
		private HttpWebResponse sendRequest(string Method, Uri URL, IMessageBody MsgBody, PortalSession Session)
		{
			return this.sendRequest(Method, URL, MsgBody, Session, true);
		}

		/// <summary>
		/// Methode, die einen HttpWebRequest mit dem übergebenen Request-Typ zum übergebenen URL erstellt, diesen ausführt
		/// und die entsprechende HttpWebResponse zurückliefert.
		/// </summary>
		/// <param name="Method">von dem "erstellten" Request zu verwendender Http-Method-Typ (u.a. GET, POST, ...)</param>
		/// <param name="URL">URL vom "erstellten" Request der aufgerufen wird</param>
		/// <param name="MsgBody">MessageBody mit den mitzuschickenden Http-Request-Daten</param>
		/// <param name="Session">Http-SessionContext, in dem gewisse Daten beinhaltent sind (wie z.B. Sessions)</param>
		/// <param name="allowAutoRedirect">Bestimmt, ob beim Request-Aufruf ein Auto-Redirect (302) zulässig ist</param>
		/// <returns>HttpWebResponse vom Request</returns>
		private HttpWebResponse sendRequest(string Method, Uri URL, IMessageBody MsgBody, PortalSession Session, bool allowAutoRedirect)
		{
			HttpWebRequest request = this.createRequest(Method, URL, MsgBody, Session, allowAutoRedirect);

			return this.sendRequest(request);
		}
		
		/// <summary>
		/// Interne Erweiterbarkeits-Methode, die für einen erstellt HttpWebRequest anschließend den enthaltenden HttpWebResponse holt.
		/// Da die meiste Funktionalität in der Methode createRequest(...) stattfindet, übernimmt sendRequest(...) lediglich den
		/// reinen Aufruf des erstellten Requests.
		/// </summary>
		/// <param name="request">Zu bearbeitender Request, der ausgeführt wird und dessen Response hier geliefert wird</param>
		/// <returns>HttpWebResponse vom ausgeführten Request</returns>
		private HttpWebResponse sendRequest(HttpWebRequest request)
		{			
			if (request != null)
			{
				try
				{
					return request.GetResponse() as HttpWebResponse;
				}
				catch (WebException webEx)
				{
					// wenn der Timeout ausgelöst wurde, verdopple den Timeoutwert und probiere es erneut
					if (webEx.Status == WebExceptionStatus.Timeout)
					{
						request.Timeout *= 2;
						try
						{
							return (HttpWebResponse)request.GetResponse();
						}
						catch
						{
							return null;
						}
					}
					else
					{
						return null;
					}
				}
				catch (Exception)
				{
					return null;
				}
			}
			else
			{
				return null;
			}
		}
		
		/// <summary>
		/// Methode, um einen HttpWebRequest mit dem übergebenen Request-TYP und zum übergebenen URL zu erstellen.
		/// </summary>
		/// <param name="Method">Zu verwendender Http-Method-Typ (u.a. GET, POST, ...)</param>
		/// <param name="URL">URL, auf der der Request aufgerufen wird</param>
		/// <param name="MsgBody">MessageBody mit den mitzuschickenden Http-Request-Daten</param>
		/// <param name="Session">Http-SessionContext, in dem gewisse Daten beinhaltent sind (wie z.B. Sessions)</param>
		/// <returns>Erstellter HttpWebRequest mit den übergebenen Daten</returns>
		private HttpWebRequest createRequest(string Method, Uri URL, IMessageBody MsgBody, PortalSession Session)
		{
			return this.createRequest(Method, URL, MsgBody, Session, true);
		}
		
		/// <summary>
		/// Methode, um einen HttpWebRequest mit dem übergebenen Request-TYP und zum übergebenen URL zu erstellen.
		/// </summary>
		/// <param name="Method">Zu verwendender Http-Method-Typ (u.a. GET, POST, ...)</param>
		/// <param name="URL">URL, auf der der Request aufgerufen wird</param>
		/// <param name="MsgBody">MessageBody mit den mitzuschickenden Http-Request-Daten</param>
		/// <param name="Session">Http-SessionContext, in dem gewisse Daten beinhaltent sind (wie z.B. Sessions)</param>
		/// <param name="allowAutoRedirect">Bestimmt, ob beim Request-Aufruf ein Auto-Redirect (302) zulässig ist</param>
		/// <returns>Erstellter HttpWebRequest mit den übergebenen Daten</returns>
		private HttpWebRequest createRequest(string Method, Uri URL, IMessageBody MsgBody, PortalSession Session, bool allowAutoRedirect)
		{
			try
			{
				// Initialize Request
				HttpWebRequest request = WebRequest.Create(URL) as HttpWebRequest;
				request.Method = Method;											// Set the Method property to GET to retrieve content from the server
				request.CookieContainer = new CookieContainer();					// Enable cookies
				request.KeepAlive = false;											// Keep Alive must be false to keep getting cookies from the server
				request.Timeout = -1;												// Timeoutwert bestimmen
				request.AllowAutoRedirect = allowAutoRedirect;
				request.ProtocolVersion = HttpVersion.Version11;
				request.ServicePoint.Expect100Continue = false;
				
				// Falls SessionContext angegeben ist, gebe ihm das Cookie mit auf dem Weg
				if (Session != null)
				{
					request.CookieContainer.Add(Session.Cookies);
				}
				request.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0)";
				request.Accept = "*/*";
				request.Headers.Add(HttpRequestHeader.CacheControl, "no-cache");

				// Falls Methode des Request ein MessageBody-Parameter hat, behandele
				// ihn entsprechend und sende diesen mit dem Request mit.
				if (MsgBody != null)
				{
					request.ContentType = MsgBody.GetContentType();

					Stream postStream = request.GetRequestStream();
					byte[] output = MsgBody.GetMessageBody();
					postStream.Write(output, 0, output.Length);
					postStream.Close();
				}

				return request;
			}
			catch (Exception)
			{
				return null;
			}
		}

		/// <summary>
		/// Interne Methode, um zu testen, ob ein Uebergebener HttpWebResponse gültig (Code 200-301) oder ungültig (Code 100-199 oder 302-500) ist.
		/// </summary>
		/// <param name="response">Zu überprüfender Response</param>
		/// <returns>Ob der Response gültig (true) oder ungültig (false) ist (Response.Code 200-301)</returns>
		private bool isResponseOK(HttpWebResponse response)
		{
			if (response != null)
			{
				int responseCode = (int) response.StatusCode;
				return (responseCode >= 200 && responseCode < 301);
			}
			else
			{
				return false;
			}
		}
		#endregion
	}
}
