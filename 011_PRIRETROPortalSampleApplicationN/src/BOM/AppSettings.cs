using System;
using System.Configuration;
using System.IO;

namespace PRIRETRO.PortalSampleApplication.NET.BOM
{
	/// <summary>
	/// Zentrales Konfigurationsobjekt in der Anwendung
	/// Diese Klasse ist nach dem Singleton-Pattern gebaut.
	/// </summary>
	public sealed class AppSettings
	{
		private static AppSettings _instance = new AppSettings();
		
		private Uri _portal_RootURL;
		private Uri _portal_OrderUploadURL;
		private Uri _portal_SalesreportUploadURL;
		private Uri _portal_InventoryReportUploadURL;
		private Uri _portal_OrdersFolder;
		private Uri _portal_OrdrspFolder;
		private Uri _portal_DesadvFolder;
		private Uri _portal_MasterdataFolder;
		private Uri _portal_CatalogDownloadContentRssFile;
		private Uri _portal_MasterdataRssFile;
		private Uri _portal_Logon_URL;
		private Uri _portal_Logoff_URL;

		#region Constructors
		/// <summary>
		/// Konstruktor
		/// Setzen des Portal-Root-URL und alle URIs, die vom Portal-Root-URL abgeleitet sind.
		/// </summary>
		private AppSettings()
		{
			this._portal_RootURL = new Uri(AppSettings.getConfiguredRootURL("https://portal.retailer.example"), UriKind.Absolute);
			this._portal_OrderUploadURL = new Uri(this._portal_RootURL, "/irj/servlet/prt/portal/prtroot/com.priretro.nachorderupload.Upload");
			this._portal_SalesreportUploadURL = new Uri(this._portal_RootURL, "/irj/servlet/prt/portal/prtroot/com.priretro.salesreportupload.Upload");
			this._portal_InventoryReportUploadURL = new Uri(this._portal_RootURL, "/irj/servlet/prt/portal/prtroot/com.priretro.inventoryreportupload.Upload");
			this._portal_OrdersFolder = new Uri(this._portal_RootURL, "/irj/go/km/docs/Auftragsdaten/");
			this._portal_OrdrspFolder = new Uri(this._portal_RootURL, "/irj/go/km/docs/Auftragsdaten/Auftragsbestaetigungen/");
			this._portal_DesadvFolder = new Uri(this._portal_RootURL, "/irj/go/km/docs/Auftragsdaten/Lieferscheine/");
			this._portal_MasterdataFolder = new Uri(this._portal_RootURL, "/irj/go/km/docs/Stammdaten/");
			this._portal_CatalogDownloadContentRssFile = new Uri(this._portal_RootURL, "/irj/go/km/docs/Stammdaten/Kataloge/RSS/Lieferanten.rss.xml");
			this._portal_MasterdataRssFile = new Uri(this._portal_RootURL, "/irj/go/km/docs/Stammdaten/Masterdatas.rss.xml");
			this._portal_Logon_URL = new Uri(this._portal_RootURL, "/irj/servlet/prt/portal/prtroot/com.sap.portal.navigation.portallauncher.default");
			this._portal_Logoff_URL = new Uri(this._portal_RootURL, "/irj/servlet/prt/portal/prtroot/com.sap.portal.dsm.Terminator");
		}
		
		/// <summary>
		/// Portal-Root-URL aus der Konfiguration: Umgebungsvariable PRIRETRO_PORTAL_ROOTURL, sonst AppSetting
		/// "PriretroPortalRootURL" der Anwendung, sonst der übergebene Vorgabewert.
		/// </summary>
		private static string getConfiguredRootURL(string defaultURL)
		{
			string url = Environment.GetEnvironmentVariable("PRIRETRO_PORTAL_ROOTURL");
			if (string.IsNullOrEmpty(url))
			{
				url = ConfigurationManager.AppSettings["PriretroPortalRootURL"];
			}
			return string.IsNullOrEmpty(url) ? defaultURL : url;
		}
		#endregion
		
		#region GetInstance
		/// <summary>
		/// Methode, um die Konfigurationswerte zu bekommen.
		/// </summary>
		/// <returns>Konfigurationsobjekt mit den Konfigurationswerten</returns>
		public static AppSettings GetInstance()
		{
			return AppSettings._instance;
		}
		#endregion
		
		#region PublicProperties
		/// <summary>
		/// Portal-Root-URL
		/// </summary>
		public Uri Portal_RootURL
		{
			get
			{
				return this._portal_RootURL;
			}
		}
		
		/// <summary>
		/// OrderUpload-URL für Servlet-Upload
		/// </summary>
		public Uri Portal_OrderUploadURL
		{
			get
			{
				return this._portal_OrderUploadURL;
			}
		}
		
		/// <summary>
		/// SalesreportUpload-URL für Servlet-Upload
		/// </summary>
		public Uri Portal_SalesreportUploadURL
		{
			get
			{
				return this._portal_SalesreportUploadURL;
			}
		}
		
		/// <summary>
		/// InventoryReportUpload-URL für Servlet-Upload
		/// </summary>
		public Uri Portal_InventoryReportUploadURL
		{
			get
			{
				return this._portal_InventoryReportUploadURL;
			}
		}
		
		/// <summary>
		/// Portal-URL auf Auftragsdaten-Ordner
		/// </summary>
		public Uri Portal_OrdersFolder
		{
			get
			{
				return this._portal_OrdersFolder;
			}
		}
		
		/// <summary>
		/// Portal-URL auf OrdRsp-Ordner
		/// </summary>
		public Uri Portal_OrdrspFolder
		{
			get
			{
				return this._portal_OrdrspFolder;
			}
		}
		
		/// <summary>
		/// Portal-URL auf DesAdv-Ordner
		/// </summary>
		public Uri Portal_DesadvFolder
		{
			get
			{
				return this._portal_DesadvFolder;
			}
		}
		
		/// <summary>
		/// Portal-URL auf Stammdaten-Ordner
		/// </summary>
		public Uri Portal_MasterdataFolder
		{
			get
			{
				return this._portal_MasterdataFolder;
			}
		}
		
		/// <summary>
		/// Portal-"URL" auf Katalogdownload-RSS-Channel-Datei
		/// </summary>
		public Uri Portal_CatalogDownloadContentRssFile
		{
			get
			{
				return this._portal_CatalogDownloadContentRssFile;
			}
		}

		/// <summary>
		/// Portal-"URL" auf RSS-Feed-Datei für versendete und noch zu versendelnde Masterdaten.
		/// </summary>
		public Uri Portal_MasterdataRssFile
		{
			get
			{
				return this._portal_MasterdataRssFile;
			}
		}

		/// <summary>
		/// Portal-URL auf Anmeldemethode
		/// </summary>
		public Uri Portal_Logon_URL
		{
			get
			{
				return this._portal_Logon_URL;
			}
		}
		
		/// <summary>
		/// Portal-URL auf Abmeldemethode
		/// </summary>
		public Uri Portal_Logoff_URL
		{
			get
			{
				return this._portal_Logoff_URL;
			}
		}
		
		/// <summary>
		/// Lokaler DownloadOrdner, der im aktuellen Anwendungsverzeichnis liegt.
		/// </summary>
		public string Local_DownloadFolder
		{
			get
			{
				string downloadFolder = AppDomain.CurrentDomain.BaseDirectory + @"DownloadFolder\";
				if (!Directory.Exists(downloadFolder))
				{
					try
					{
						Directory.CreateDirectory(downloadFolder);
					}
					catch
					{
						// wenn Verzeichnis nicht angelegt werden kann, lade die Daten einfach in das aktuelle Lageverzeichnis
						downloadFolder = AppDomain.CurrentDomain.BaseDirectory;
					}
				}
				
				return downloadFolder;
			}
		}
		#endregion
	}
}
