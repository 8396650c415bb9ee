using System;
using System.IO;
using System.Text;
using System.Xml;

namespace PRIRETRO.PortalSampleApplication.NET.RssFeeds
{
	/// <summary>
	/// Klasse zur Entgegennahme eines RSS-Feeds.
	/// Zudem überträgt diese Klasse einen Rss-Channel nach XML (RSS-konform).
	/// </summary>
	public class RssFeed
	{
		/// <summary>
		/// Channel-Objekt, in dem die eigentlichen RssFeed-Daten gespeichert werden.
		/// </summary>
		private RssChannel channel;

		#region Constructors
		/// <summary>
		/// Konstruktor für die Entgegennahme eines RSS-Feeds.
		/// </summary>
		/// <param name="rssXmlDocument">Herunterzuladendes Xml-Dokument (mit RSS-Feed-Daten)</param>
		public RssFeed(XmlDocument rssXmlDocument)
		{
			this.loadChannel(rssXmlDocument);
		}
		
		/// <summary>
		/// Konstruktor für die Entgegennahme eines RSS-Feeds.
		/// </summary>
		/// <param name="fullRssFilename">Dateiname, in dem der RSS-Feed abgelegt ist</param>
		public RssFeed(string fullRssFilename)
		{
			if (!File.Exists(fullRssFilename))
			{
				throw new ArgumentException("Der angegebene Rss-Dateiename existiert nicht!", "fullRssFilename");
			}
			
			// Lade den Channel aus dem RssFeed
            XmlDocument xmlDoc = new XmlDocument();
            xmlDoc.XmlResolver = null;
            xmlDoc.Load(fullRssFilename);
            this.loadChannel(xmlDoc);
		}
		
		/// <summary>
		/// Konstruktor für die Erstellung eines neuen RSS-Feeds.
		/// </summary>
		/// <param name="channelTitle">Titel für den Channel</param>
		/// <param name="channelDescription">Beschreibung für den Channel</param>
		public RssFeed(string channelTitle, string channelDescription)
		{
			this.channel = new RssChannel(channelTitle, channelDescription);
		}
		#endregion
		
		/// <summary>
		/// Liest den aktuell geladenen Channel.
		/// </summary>
		public RssChannel Channel
		{
			get
			{
				return this.channel;
			}
		}
		
		/// <summary>
		/// Methode, um den aktuellen RSS-Feed in die angegebene XML-Datei zu speichern.
		/// </summary>
		/// <param name="fullFilename">(Vollqualifizierter) Dateiname + Pfad</param>
		public void Save(string fullFilename)
		{

			// Write DOM object to file
			XmlDocument doc = new XmlDocument();
			
			// Create root-Node
            XmlElement rootNode = doc.CreateElement("rss");
            rootNode.SetAttribute("version", "2.0");
            doc.AppendChild(rootNode);

			// add channel Node
			channel.PubDate = channel.GetMaxItemPubDate();
            XmlElement channelElement = doc.CreateElement("channel");
            this.appendRssItem(this.channel, channelElement, doc);
            rootNode.AppendChild(channelElement);
            
            XmlElement childElement;
            
            // add items
            foreach (RssItem rssItem in this.channel.Items)
            {
	            childElement = doc.CreateElement("item");
	            this.appendRssItem(rssItem, childElement, doc);
				channelElement.AppendChild(childElement);
			}

            // Create XmlTextWriter
            XmlTextWriter writer = new XmlTextWriter(fullFilename, Encoding.UTF8);
            // Save xml-file
            doc.Save(writer);
            writer.Close();
		}
		
		/// <summary>
		/// Methode, die den aktuellen RSS-Feed textuell, also unterschiedlich zu
		/// anderen Items, darstellt.
		/// </summary>
		/// <returns>Textuelle Darstellung des RSS-Feeds</returns>
		public override string ToString()
		{
			return "RssFeed --> " + this.Channel.ToString() + " with " + this.channel.Items.Count.ToString() + " channel items";			
		}

		/// <summary>
		/// Methode, in der einem RssItem - also auch dem RssChannel - Node untergeordnete
		/// Sub-Nodes, automatisch erstellt werden.
		/// </summary>
		/// <param name="rssItem">Quell-Node, von dem die Daten erstellt werden</param>
		/// <param name="elementNode">Ziel-Node, der die neu erstellten Nodes erhält</param>
		/// <param name="xmlDoc">XmlDocument, in dem zuwzeisende Nodes erstellt werden</param>
		private void appendRssItem(RssItem rssItem, XmlElement elementNode, XmlDocument xmlDoc)
		{
            // Title-Element und -Inhalt erstellen
            XmlElement childElement = xmlDoc.CreateElement("title");
            childElement.InnerText = rssItem.Title;
            elementNode.AppendChild(childElement);

            // Description-Element und -Inhalt erstellen
            // ist optional
            if (rssItem.Description != null && !rssItem.Description.Equals(""))
            {
				childElement = xmlDoc.CreateElement("description");
	            childElement.InnerText = rssItem.Description;
	            elementNode.AppendChild(childElement);
            }

            // Link-Element und -Inhalt erstellen
            // ist optional
            if (rssItem.Link != null && !rssItem.Link.Equals(""))
            {
	            childElement = xmlDoc.CreateElement("link");
	            childElement.InnerText = rssItem.Link;
	            elementNode.AppendChild(childElement);
            }
            
            // pubDate-Element und -Inhalt erstellen
            childElement = xmlDoc.CreateElement("pubDate");
            childElement.InnerText = rssItem.PubDateRFC822;
            elementNode.AppendChild(childElement);
            
            // category-Element und -Inhalt erstellen
            // ist optional
            if (rssItem.Category != null && !rssItem.Category.Equals(""))
            {
	            childElement = xmlDoc.CreateElement("category");
	            childElement.InnerText = rssItem.Category;
	            elementNode.AppendChild(childElement);
            }
		}
        
        /// <summary>
        /// Methode zum Laden der Daten eines RSS-Feeds in einem Xml-Dokument.
        /// </summary>
        /// <param name="rssXmlDocument">Xml-Dokument mit den RSS-Feed-Daten</param>
        private void loadChannel(XmlDocument rssXmlDocument)
        {
        	if (rssXmlDocument == null)
			{
				throw new ArgumentNullException("rssXmlDocument");
			}
        	if (rssXmlDocument.SelectSingleNode("//rss") == null)
			{
				throw new ArgumentException("Beim übergebenen XmlDocument handelt es sich um kein RSS-Feed", "rssXmlDocument");
			}
			
			// hole Channel-Sektion aus dem RssFeed
            XmlNode channelNode = rssXmlDocument.SelectSingleNode("//rss/channel");
            // make a RssChannel-Object of it
            this.channel = new RssChannel(channelNode);
        }
	}
}
