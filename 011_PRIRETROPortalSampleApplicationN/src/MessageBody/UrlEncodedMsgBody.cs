using System;
using System.Web;
using System.Text;

namespace PRIRETRO.PortalSampleApplication.NET.MessageBody
{
	/// <summary>
	/// Implementierung des Interfaces IMessageBody
	/// Methoden für einen UrlEncoded-MessageBody.
	/// </summary>
	internal class UrlEncodedMsgBody : IMessageBody
	{
		/// <summary>
		/// Interne Variable für den Content des UrlEncode-Body
		/// </summary>
		private string _content;
		
		#region Constructors
		/// <summary>
		/// Konstruktor.
		/// </summary>
		public UrlEncodedMsgBody()
		{
			this.CreateNew();
		}

		#endregion
	
		#region Additional Methods

		/// <summary>
		/// Methode, um Inhalt als Parameter anzufügen.
		/// </summary>
		/// <param name="parameterName">Name des Parameters</param>
		/// <param name="parameterValue">Wert des Parameters</param>
		public void AddParameter(string parameterName, string parameterValue)
		{
			if (this._content.Equals(""))
			{
				this._content = this.doURLEncode(parameterName) + "=" + this.doURLEncode(parameterValue);
			}
			else
			{
				this._content += "&" + this.doURLEncode(parameterName) + "=" + this.doURLEncode(parameterValue);
			}
		}
		
        /// <summary>
        /// Interne Methode zum encoden der übergebenen Angaben.
        /// </summary>
        private string doURLEncode(string text)
        {
            return HttpUtility.UrlEncode(text);
        }
		#endregion
		#region IMessageBody Methods
		
		/// <summary>
		/// Implementierung der Methode IMessageBody.GetContentType()
		/// </summary>
		public string GetContentType()
		{
			return "application/x-www-form-urlencoded";
		}
		
		/// <summary>
		/// Implementierung der Methode IMessageBody.Create()
		/// </summary>
		public void CreateNew()
		{
			this._content = "";
		}

		/// <summary>
		/// Implementierung der Methode IMessageBody.GetMessageBody()
		/// </summary>
		public byte[] GetMessageBody()
		{
			return Encoding.ASCII.GetBytes(this._content);
		}
		#endregion
	}
}
