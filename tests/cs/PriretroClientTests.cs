using System;
using System.Linq;
using EM3.Stubs.PriretroPortal;
using Ixnovia.Company.Priretro.PortalClient;
using Xunit;

namespace EM3.CS.Tests
{
	/// <summary>The portal stand-in on a free port of 127.0.0.1; 011's AppSettings reads its address once, so all tests share it.</summary>
	public sealed class PriretroPortalFixture : IDisposable
	{
		public const string User = "filiale4711";
		public const string Password = "geheim";
		public readonly PriretroPortalServer Server = new PriretroPortalServer(User, Password);

		public PriretroPortalFixture()
		{
			Uri root = Server.Start();
			Environment.SetEnvironmentVariable("PRIRETRO_PORTAL_ROOTURL", root.AbsoluteUri.TrimEnd('/'));
		}

		public void Dispose()
		{
			Server.Dispose();
		}
	}

	public class PriretroClientTests : IClassFixture<PriretroPortalFixture>
	{
		private readonly PriretroPortalServer _server;

		public PriretroClientTests(PriretroPortalFixture fixture)
		{
			_server = fixture.Server;
		}

		[Fact]
		public void DownloadsTheSuppliersAndLogsOff()
		{
			_server.AddSupplier("Getränke Nord GmbH", "", "");
			_server.AddSupplier("", "Bäckerei Kunz", "Filiale Süd");
			_server.AddSupplier("Frischdienst", "Obst & Gemüse", "Lager 3");
			int logonsBefore = _server.Logons;

			var suppliers = new PriretroClient(PriretroPortalFixture.User, PriretroPortalFixture.Password).DownloadSuppliers();

			Assert.Equal(new[] { "Getränke Nord GmbH||", "|Bäckerei Kunz|Filiale Süd", "Frischdienst|Obst & Gemüse|Lager 3" },
				suppliers.Select(s => s.Name1 + "|" + s.Name2 + "|" + s.Name3).ToArray());
			Assert.Equal(logonsBefore + 1, _server.Logons);
			Assert.Equal(0, _server.OpenSessions);
		}

		[Fact]
		public void RefusedLogonGivesNoSuppliers()
		{
			var suppliers = new PriretroClient(PriretroPortalFixture.User, "falsch").DownloadSuppliers();

			Assert.Null(suppliers);
		}
	}
}
