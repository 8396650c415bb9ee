namespace PRIRETRO.PortalSampleApplication.NET.MessageBody
{
	/// <summary>
	/// Interface für MessageBody-Implementierung
	/// (Content-Typ + MessageFormat-/Inhalt-Funktionalität)
	/// </summary>
	interface IMessageBody
	{
		string GetContentType();
		void CreateNew();
		byte[] GetMessageBody();
	}
}
