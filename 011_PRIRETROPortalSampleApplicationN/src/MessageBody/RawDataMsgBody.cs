using System;
using System.Text;

namespace PRIRETRO.PortalSampleApplication.NET.MessageBody
{
	/// <summary>
	/// Implementierung des Interfaces IMessageBody
	/// Methoden für einen RAW-Data-MessageBody.
	/// </summary>
	internal class RawDataMsgBody : IMessageBody
	{
		/// <summary>
		/// Interne Variable für den Content-Type des RAW-Data-MessageBody
		/// </summary>
		private string _contentType;
		
		/// <summary>
		/// Interne Variable für den Content des RAW-Data-MessageBody.
		/// </summary>
		private byte[] _content;

		#region Constructors
		/// <summary>
		/// Konstruktor
		/// Initialisierung des RAW-Data-MessageBody & Setzen des Content-Types.
		/// </summary>
		public RawDataMsgBody()
		{
			this.CreateNew();
		}
		
		#endregion
	
		#region PublicProperties
		/// <summary>
		/// Wert des Content-Types
		/// </summary>
		public string ContentType
		{
			get
			{
				return this._contentType;
			}
			set
			{
				this._contentType = value;
			}
		}
		#endregion
		#region additional methods
		/// <summary>
		/// Methode, um den Request-Inhalt als String anzugeben.
		/// </summary>
		/// <param name="content">Request-Inhalt als String der beim "GetMessageBody" versendet wird</param>
		public void SetContent(string content)
		{
			this._content = Encoding.ASCII.GetBytes(content);
		}
		
		/// <summary>
		/// Methode, um den Request-Inhalt als Byte-Array anzugeben
		/// </summary>
		/// <param name="content">Request-Inhalt als Byte-Array, der beim "GetMessageBody" versendet wird</param>
		public void SetContent(byte[] content)
		{
			this._content = content;
		}
		#endregion
		
		#region IMessageBody-Methods
		/// <summary>
		/// Implementierung der Methode IMessageBody.GetContentType()
		/// </summary>
		public string GetContentType()
		{
			return this._contentType;
		}
		
		/// <summary>
		/// Implementierung der Methode IMessageBody.Create()
		/// </summary>
		public void CreateNew()
		{
	        // Standard-Content-Type des RAWData-MessageBody auf application/octet-stream setzen
			this._contentType = "application/octet-stream";
		}
		
		/// <summary>
		/// Implementierung der Methode IMessageBody.GetMessageBody()
		/// </summary>
		public byte[] GetMessageBody()
		{
			if (this._content == null)
			{
				return new byte[0];
			}
			else
			{
				return this._content;
			}
		}
		#endregion
	}
}
