using System.Net;

namespace PRIRETRO.PortalSampleApplication.NET.BOM
{
	/// <summary>
	/// Klasse in der Sitzungsdaten für einen WebSite-Request gespeichert sind.
	/// Ab .NET-Framework 2.0 mit HttpWebRequest nicht mehr notwendig!
	/// </summary>
	sealed class PortalSession
	{
		private CookieCollection _cookies;
		
		/// <summary>
		/// Konstruktor, auf dem ein neues PortalSession-Objekt erstellt wird.
		/// </summary>
		/// <param name="cookies">Cookies, die in der Sitzung angefallen sind</param>
		public PortalSession(CookieCollection cookies)
		{
			this._cookies = cookies;
		}
		
		/// <summary>
		/// Holen der Cookies einer Sitzungs-Eigenschaft
		/// </summary>
		public CookieCollection Cookies
		{
			get
			{
				return this._cookies;
			}
		}
	}
}
