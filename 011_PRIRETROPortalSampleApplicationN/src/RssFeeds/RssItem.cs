using System;
using System.Xml;

namespace PRIRETRO.PortalSampleApplication.NET.RssFeeds
{
	/// <summary>
	/// Klasse stellt einen Eintrag/ein RssItem in einem RssChannel dar.
	/// </summary>
	public class RssItem
	{
		/// <summary>
		/// Titel des RssItems
		/// </summary>
		private string title;
		
		/// <summary>
		/// Beschreibung des RssItems
		/// </summary>
		private string description;
		
		/// <summary>
		/// Link des RssItems
		/// </summary>
		private string link;
		
		/// <summary>
		/// Kategorie des RssItems
		/// </summary>
		private string category;
		
		/// <summary>
		/// Veröffentlichungsdatum des RssItems
		/// </summary>
		private DateTime pubDate;

		#region Constructors
		/// <summary>
		/// Konstruktor, in dem ein RssItem-Objekt mit bereits vorhandenen Daten
		/// aus einem XML-RSSFeed erstellt wird.
		/// </summary>
		/// <param name="rssItemNode">Aktueller Xml-RSSFeed-Item-Node (mit Hilfe von XPath erstellt)</param>
		public RssItem(XmlNode rssItemNode)
		{
			if (rssItemNode == null)
			{
				throw new ArgumentNullException("rssItemNode");
			}
			
			// Title holen
			this.title = this.getNodeValue(rssItemNode, "./title");
			
			// Description holen
			this.description = this.getNodeValue(rssItemNode, "./description");
			
			// Link holen
			this.link = this.getNodeValue(rssItemNode, "./link");
			
			// Category holen
			this.category = this.getNodeValue(rssItemNode, "./category");
			
			// PubDate holen
			string pubDateStr = this.getNodeValue(rssItemNode, "./pubDate");
			// wenn pubDate angebenen ist, lade pubDate in das Item; ansonsten wird in das
			// PubDate-Attribut der aktuelle Zeitstempel gespeichert.
			try
			{
				if (pubDateStr != null)
				{
					this.pubDate = Convert.ToDateTime(pubDateStr);
				}
				else
				{
		        	this.pubDate = DateTime.Now;
		        }
			}
			catch
			{
	        	this.pubDate = DateTime.Now;
	        }
		}
		
		/// <summary>
		/// Konstruktor, in dem ein leeres RssItem-Objekt mit dem angegebenen
		/// Titel und einer leeren Beschreibung erstellt wird.
		/// </summary>
		/// <param name="title">Titel für das RssItem</param>
		public RssItem(string title) : this(title, null)
		{}

		/// <summary>
		/// Konstruktor, in dem ein leeres RssItem-Objekt mit dem angegebenen
		/// Titel und der angegebenen Beschreibung erstellt wird.
		/// </summary>
		/// <param name="title">Titel für das RssItem</param>
		/// <param name="description">Beschreibung für das RssItem</param>
		public RssItem(string title, string description)
		{
			// Werte an private Variablen übergeben
            this.title = title;
            this.description = description;
            this.link = null;
            this.category = null;
            this.pubDate = DateTime.Now;
		}
		#endregion

		#region PublicProperties
		/// <summary>
		/// Titel des RssItems
		/// </summary>
		public string Title
		{
			get
			{
				return this.title;
			}
			set
			{
				this.title = value;
			}
		}

		/// <summary>
		/// Beschreibung des RssItems
		/// </summary>
		public string Description
		{
			get
			{
				return this.description;
			}
			set
			{
				this.description = value;
			}
		}
		
		/// <summary>
		/// Link des RssItems
		/// </summary>
		public string Link
		{
			get
			{
				return this.link;
			}
			set
			{
				this.link = value;
			}
		}

		/// <summary>
		/// Veröffentlichungsdatum des RssItems
		/// </summary>
		public DateTime PubDate
		{
			get
			{
				return this.pubDate;
			}
			set
			{
				this.pubDate = value;
			}
		}

		/// <summary>
		/// Veröffentlichungsdatum im RFC822-Format
		/// </summary>
		public string PubDateRFC822
		{
			get
			{
				return this.pubDate.ToUniversalTime().ToString("r");
			}
		}
		
		/// <summary>
		/// Kategorie des RssItems
		/// </summary>
		public string Category
		{
			get
			{
				return this.category;
			}
			set
			{
				this.category = value;
			}
		}
		#endregion
		
		/// <summary>
		/// Methode, die das aktuelle RssItem textuell darstellt.
		/// </summary>
		/// <returns>Textuelle Darstellung des RssItems</returns>
		public override string ToString()
		{
			return "RssItem: " + this.title + " (pubDate: " + this.PubDateRFC822 + ")";
		}

		/// <summary>
		/// Methode, um innerhalb eines Xml-Nodes einen Sub-Node mit Hilfe von XPath zu finden
		/// und dessen Wert zu holen.
		/// </summary>
		/// <param name="node">Node mit in dem gesucht wird</param>
		/// <param name="XPath">XPath-Ausdruck mit der die zu holenden Daten bestimmt werden</param>
		/// <returns>Wert von den durch den XPath-Ausdruck bestimmten Node</returns>
		private string getNodeValue(XmlNode node, string XPath)
		{
			try
			{
				string stringValue = node.SelectSingleNode(XPath).InnerText;
				return(stringValue.Equals("")) ? null : stringValue;
			}
			catch
			{
				return null;
			}
		}
	}
}
