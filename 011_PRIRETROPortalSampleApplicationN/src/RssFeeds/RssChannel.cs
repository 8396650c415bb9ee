using System;
using System.Xml;
using System.Collections.Generic;

namespace PRIRETRO.PortalSampleApplication.NET.RssFeeds
{
	/// <summary>
	/// Klasse stellt einen RSS-Channel (für einen RSS-Feed) dar.
	/// Von RssItem wird geerbt, da ein RssChannel immer auch ein Item enthält!
	/// </summary>
	public class RssChannel : RssItem
	{
		/// <summary>
		/// Liste der einzelnen RssItems/Eintraege im RssChannel
		/// </summary>
		private List<RssItem> items;
		
		/// <summary>
		/// Konstruktor, in dem ein RssChannel-Objekt mit bereits vorhandenen Daten
		/// aus einem XML-RSSFeed erstellt wird.
		/// </summary>
		/// <param name="rssChannelNode">Xml-RSSFeed-Channel-Node (mit Hilfe von XPath erstellt)</param>
		public RssChannel(XmlNode rssChannelNode) : base(rssChannelNode)
		{
			this.items = new List<RssItem>();
			// alle "item"-Nodes aus dem RSS-Kanal-Node holen
			foreach (XmlNode rssItemNode in rssChannelNode.SelectNodes("./item"))
			{
				this.items.Add(new RssItem(rssItemNode));
			}
		}
		
		/// <summary>
		/// Konstruktor, in dem ein leeres RssChannel-Objekt mit dem angegebenen
		/// Titel und einer leeren Beschreibung erstellt wird.
		/// </summary>
		/// <param name="title">Titel für den RssChanel</param>
		public RssChannel(string title) : this(title, null)
		{}
		
		/// <summary>
		/// Konstruktor, in dem ein leeres RssChannel-Objekt mit dem angegebenen
		/// Titel und der angegebenen Beschreibung erstellt wird.
		/// </summary>
		/// <param name="title">Titel für den RssChanel</param>
		/// <param name="description">Beschreibung für den RssChanel</param>
		public RssChannel(string title, string description) : base(title, description)
		{
			this.items = new List<RssItem>();
		}
		
		/// <summary>
		/// Liste der Eintraege im RssChannel.
		/// </summary>
		public List<RssItem> Items
		{
			get
			{
				return this.items;
			}
		}
		
		/// <summary>
		/// Methode, mit der das RssItem/der Eintrag mit dem neusten Veröffentlichungsdatum
		/// aus der Liste der enthaltenen RssItems/Einträge geholt wird.
		/// </summary>
		internal DateTime GetMaxItemPubDate()
		{
			DateTime maxItemPubDate = this.PubDate;
			
			foreach (RssItem rssItem in this.items)
			{
				if (rssItem.PubDate > maxItemPubDate)
				{
					maxItemPubDate = rssItem.PubDate;
				}
			}
			
			return maxItemPubDate;			
		}
		
		/// <summary>
		/// Methode, die den aktuellen RssChannel textuell, also unterschiedlich
		/// zu anderen Items, darstellt.
		/// </summary>
		/// <returns>Textuelle Darstellung des RssChannels</returns>
		public override string ToString()
		{
			return "RssChannel: " + Title + " (pubDate: " + PubDateRFC822 + ")";
		}	
	}
}
