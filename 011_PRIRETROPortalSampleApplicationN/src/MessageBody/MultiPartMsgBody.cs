using System;
using System.IO;
using System.Text;

namespace PRIRETRO.PortalSampleApplication.NET.MessageBody
{
	/// <summary>
	/// Implementierung des Interfaces IMessageBody
	/// Methoden für einen MultiPart-MessageBody.
	/// </summary>
	internal class MultiPartMsgBody : IMessageBody
	{
		private string _boundaryID;
		private byte[] _content;
		
		/// <summary>
		/// Konstruktor
		/// </summary>
		public MultiPartMsgBody()
		{
			this.CreateNew();
		}
		
		/// <summary>
		/// Methode zum Anfügen eines Parameters an den aktuell bearbeiteten MessageBody.
		/// </summary>
		/// <param name="parameterName">Name des Parameters</param>
		/// <param name="parameterValue">Wert des Parameters</param>
		public void AddParameter(string parameterName, string parameterValue)
		{
			string message = "--" + this._boundaryID +
							 "\r\nContent-Disposition: form-data; name=\"" + parameterName + "\"";
			message += "\r\n\r\n" + parameterValue + "\r\n";
			
			this.append2Content(Encoding.ASCII.GetBytes(message));
		}

		/// <summary>
		/// Methode zum Anfügen einer Datei für den Upload an einen Portal-Servlet.
		/// </summary>
		/// <param name="parameterName">Name des Parameters (gemäß Vorgabe im Servlet)</param>
		/// <param name="fullLocalFilename">(Vollqualifizierter) Dateiname vom Dateinamen, der hochgeladen werden soll.</param>
		public void AddFileParameter(string parameterName, string fullLocalFilename)
		{
			if (!File.Exists(fullLocalFilename))
			{
				return;
			}
			
			// File-Info holen
			FileInfo fi = new FileInfo(fullLocalFilename);
			if (fi.Length == 0)
			{
				return;
			}
			
			// erstelle einen Http Multipart-Post mit File-Upload
			string message = "--" + this._boundaryID +
							 "\r\nContent-Disposition: form-data; name=\"" + parameterName + "\"; filename=\"" + fi.Name + "\"";
			
			string contentType = this.getContentTypeForFile(fi);
			message += "\r\nContent-Type: " + contentType + "\r\n\r\n";
			
			this.append2Content(Encoding.ASCII.GetBytes(message));											// Message-Header
			this.append2Content(File.ReadAllBytes(fullLocalFilename));										// Datei-Inhalt
			this.append2Content(Encoding.ASCII.GetBytes("\r\n"));											// Abschluss
		}
		
		/// <summary>
		/// Methode, um ein Byte-Array an einen Uebergabe-Parameter anzuhaengen.
		/// </summary>
		/// <param name="newContent">Byte-Array, der an das interne Array anzuheengen ist</param>
		private void append2Content(byte[] newContent)
		{
			this.append2Content(ref this._content, newContent);
		}
		
		/// <summary>
		/// Methode, um ein Byte-Array an einen anderen Array anzuhaengen.
		/// </summary>
		/// <param name="destinationArray">Ziel-Array, wo newContent angehaengt wird (byRef)</param>
		/// <param name="newContent">Byte-Array, der an destinationArray anzuheengen ist</param>
		private void append2Content(ref byte[] destinationArray, byte[] newContent)
		{
			if (destinationArray == null)
			{
				destinationArray = newContent;
				return;
			}
			
			byte[] combinedArray = new byte[destinationArray.Length + newContent.Length];
	
			destinationArray.CopyTo(combinedArray, 0);  // Initialize the bytes with the ORIGINAL byte array
			newContent.CopyTo(combinedArray, destinationArray.Length);   // Copy NEW bytes into array starting where the original one ended
			
			destinationArray = combinedArray;
		}
		
		/// <summary>
		/// Interne Methode, um den Content-Type einer Datei zu bestimmen.
		/// Content-Type ist ein definierter Wert eines Http-Request-Headers.
		/// </summary>
		/// <param name="fi">File-Infos über die Datei, deren Content-Type bestimmt werden soll.</param>
		/// <returns>Bestimmter Content-Type-Wert der angegebenen Datei.</returns>
		private string getContentTypeForFile(FileInfo fi)
		{
			switch(fi.Extension.ToLower())
			{
					case ".txt":	// Text
						return "text/plain";
					case ".xml":	// XML
						return "text/xml";
					case ".htm":	// Internet Dateien
					case ".html":
						return "text/html";
					case ".css":
						return "text/css";
					case ".zip":
						return "application/x-zip-compressed";
					case ".z":
						return "application/x-compress";
					case ".gz":
						return "application/x-gzip";
					case ".tgz":
						return "application/x-compressed";
					case ".pdf":
						return "application/pdf";
					case ".doc":	// MS-Office Dateien
						return "application/msword";
					case ".xls":
					case ".xlc":
					case ".xlm":
					case ".xla":
						return "application/vnd.ms-excel";
					case ".ppt":
					case ".pps":
						return "application/vnd.ms-powerpoint";
					case ".pub":
						return "application/x-mspublisher";
					case ".mdb":
						return "application/x-msaccess";
					case ".wks":
					case ".wdb":
					case ".wcm":
						return "application/vnd.ms-works";
					case ".jpg":	// Image Dateien
					case ".jpeg":
					case ".jpe":
						return "image/jpeg";
					case ".gif":
						return "image/gif";
					case ".bmp":
						return "image/bmp";
					case ".mov":	// Video Dateien
					case ".qt":
						return "video/quicktime";
					case ".mpg":
					case ".mp2":
					case ".mpa":
					case ".mpe":
					case ".mpeg":
						return "video/mpeg";
					case ".avi":
						return "video/x-msvideo";
					case ".hlp":
						return "application/winhlp";
					default:
						return "application/octet-stream";
			}
		}
		
		#region IMessageBody-Methods
		/// <summary>
		/// Methode, um den enthaltenen ContentType zu holen.
		/// </summary>
		/// <returns>Content-Type der enthaltene Methode</returns>
		public string GetContentType()
		{
			return "multipart/form-data; boundary=" + this._boundaryID;
		}
		
		/// <summary>
		/// Methode zum Erstellen eines neuen Objekts.
		/// </summary>
		public void CreateNew()
		{
			this._boundaryID = "-----------" + DateTime.Now.Ticks.ToString();
			
			// Byte-Array erstellen (Content initialisieren)
			this._content = null;
		}
	
		/// <summary>
		/// Implementierung der Methode IMessageBody.GetMessageBody(), um den vollstaendigen
		/// MessageBody zurueckzuliefern.
		/// </summary>
		public byte[] GetMessageBody()
		{
			if (this._content != null)
			{
				byte[] body = new byte[this._content.Length];
				this._content.CopyTo(body, 0);
				
				// noch einen letzten Abschluss-Boundary(-Delimitter) an den Content anhaengen
				this.append2Content(ref body, Encoding.ASCII.GetBytes("--" + this._boundaryID + "--\r\n"));
				
				return body;
			}
			else
			{
				return new byte[1];
			}
		}
		#endregion
	}
}
