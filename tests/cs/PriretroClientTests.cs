using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading.Tasks;
using EM3.Stubs.PriretroPortal;
using Ixnovia.Company.Priretro.PortalClient;
using PRIRETRO.PortalSampleApplication.NET.BOM;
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

		[Fact]
		public void DownloadWithDeleteKeepsTheDownloadWhenTheDeleteIsRefusedAndLogsOff()
		{
			// the portal refuses to delete the supplier feed (404)
			MemoryStream output = new MemoryStream();

			bool downloaded = new PortalHelper(PriretroPortalFixture.User, PriretroPortalFixture.Password)
				.DownloadFile(new Uri(_server.RootUrl, PriretroPortalServer.SupplierFeedPath), output, true);

			Assert.True(downloaded);
			Assert.Contains("<rss", Encoding.UTF8.GetString(output.ToArray()));
			Assert.Equal(0, _server.OpenSessions);
		}

		[Fact]
		public void FolderContentSendsDepthOne()
		{
			// the stand-in knows no PROPFIND: a WebDAV folder of its own answers, the logon stays with the stand-in
			TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
			probe.Start();
			Uri folderUrl = new Uri("http://127.0.0.1:" + ((IPEndPoint)probe.LocalEndpoint).Port + "/Auftragsdaten/");
			probe.Stop();
			HttpListener folder = new HttpListener();
			folder.Prefixes.Add(folderUrl.AbsoluteUri);
			folder.Start();
			string depth = null;
			Task answer = Task.Run(() =>
			{
				HttpListenerContext context = folder.GetContext();
				depth = context.Request.Headers["Depth"];
				byte[] multistatus = Encoding.UTF8.GetBytes("<D:multistatus xmlns:D=\"DAV:\"><D:response><D:href>/Auftragsdaten/4711.xml</D:href>"
					+ "<D:propstat><D:prop><D:getcontentlength>3</D:getcontentlength></D:prop></D:propstat></D:response></D:multistatus>");
				context.Response.StatusCode = 207;
				context.Response.OutputStream.Write(multistatus, 0, multistatus.Length);
				context.Response.Close();
			});

			var files = new PortalHelper(PriretroPortalFixture.User, PriretroPortalFixture.Password).GetFolderContent(folderUrl);
			answer.Wait(5000);
			folder.Close();

			Assert.Equal("1", depth);
			Assert.Equal(new[] { "4711.xml" }, files.ToArray());
			Assert.Equal(0, _server.OpenSessions);
		}
	}
}
