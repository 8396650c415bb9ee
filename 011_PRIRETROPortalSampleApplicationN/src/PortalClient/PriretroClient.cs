using System;
using System.Collections.Generic;

using PRIRETRO.PortalSampleApplication.NET.BOM;
using PRIRETRO.PortalSampleApplication.NET.RssFeeds;

namespace Ixnovia.Company.Priretro.PortalClient
{
	/// <summary>
	/// Client für das Priretro-Portal, wie EM3 ihn braucht (Kreditoren-Import).
	/// Baut auf dem PortalHelper auf: An- und Abmeldung am Portal geschehen bei jedem Abruf.
	/// </summary>
	public class PriretroClient
	{
		#region Supplier
		/// <summary>
		/// Lieferant aus dem Lieferanten-Feed des Portals, mit den bis zu drei Namenszeilen.
		/// </summary>
		public class Supplier
		{
			public string Name1 { get; set; }
			public string Name2 { get; set; }
			public string Name3 { get; set; }
		}
		#endregion

		#region Attributes
		/// <summary>
		/// Interne Variable für die Portal-Interaktion
		/// </summary>
		private PortalHelper _portalHelper;
		#endregion

		#region Constructors
		/// <summary>
		/// Konstruktor
		/// </summary>
		/// <param name="username">Benutzername für das Portal (Registrierungsname)</param>
		/// <param name="password">Passwort für das Portal</param>
		public PriretroClient(string username, string password)
		{
			this._portalHelper = new PortalHelper(username, password);
		}
		#endregion

		#region Methods
		/// <summary>
		/// Lädt die Lieferanten aus dem Lieferanten-RSS-Feed des Portals (AppSettings.Portal_CatalogDownloadContentRssFile).
		/// Jeder Eintrag ist ein Lieferant: Titel = Name1, die erste und zweite Zeile der Beschreibung = Name2 und Name3.
		/// </summary>
		/// <returns>Liste der Lieferanten; null, wenn die Anmeldung oder der Download nicht gelingt</returns>
		public List<Supplier> DownloadSuppliers()
		{
			RssFeed rssFeed = this._portalHelper.DownloadRssFeed(AppSettings.GetInstance().Portal_CatalogDownloadContentRssFile);
			if (rssFeed == null)
			{
				return null;
			}

			List<Supplier> suppliers = new List<Supplier>();
			foreach (RssItem rssItem in rssFeed.Channel.Items)
			{
				string[] nameLines = (rssItem.Description ?? "").Split(new string[] { "\r\n", "\n" }, StringSplitOptions.None);
				Supplier supplier = new Supplier();
				supplier.Name1 = (rssItem.Title ?? "").Trim();
				supplier.Name2 = nameLines[0].Trim();
				supplier.Name3 = (nameLines.Length > 1) ? nameLines[1].Trim() : "";
				suppliers.Add(supplier);
			}

			return suppliers;
		}
		#endregion
	}
}
