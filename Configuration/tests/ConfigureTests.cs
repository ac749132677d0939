using System;
using System.Collections;
using System.IO;
using Configuration;
using Microsoft.Win32;
using RalmeNix.Documents.Configuration;
using Xunit;

namespace Configuration.Tests
{
	public class ConfigureTests : IDisposable
	{
		private readonly string Folder = Path.Combine(Path.GetTempPath(), "configure-" + Guid.NewGuid().ToString("N"));

		public ConfigureTests()
		{
			Directory.CreateDirectory(Folder);
		}

		public void Dispose()
		{
			Directory.Delete(Folder, true);
		}

		[Fact]
		public void WriteFileStoresUtf8AndReadFileGivesItBackTrimmed()
		{
			string path = Path.Combine(Folder, "PELNOTORGateway.config");
			Configure configure = new Configure(path);
			configure.WriteFile("<?xml version=\"1.0\" encoding=\"utf-16\"?><gateway port=\"8080\" />\r\n");
			Assert.Equal("<?xml version=\"1.0\" encoding=\"utf-8\"?><gateway port=\"8080\" />", configure.ReadFile(""));
			Assert.Equal(path, configure.GetConfigurationPath(""));
		}

		[Fact]
		public void ReadFileGivesAnEmptyGatewayForAnEmptyFileAndFailsForAMissingOne()
		{
			string path = Path.Combine(Folder, "empty.config");
			File.WriteAllText(path, "  \r\n");
			Assert.Equal("<gateway/>", new Configure(path).ReadFile(""));

			ApplicationException failure = Assert.Throws<ApplicationException>(() => new Configure(Path.Combine(Folder, "missing.config")).ReadFile(""));
			Assert.StartsWith("Failure Reading File: ", failure.Message);
		}

		[Fact]
		public void AppendRequestDocumentAddsTheManufacturerWithItsCompany()
		{
			Gateway request = new Gateway { Manufacturers = new ArrayList(), InstallPath = "/old" };
			new Configure("").AppendRequestDocument(request, "", "default", "util", "Data Source=db1;", "01");

			Assert.Equal("/old", request.InstallPath);
			ManufacturerContainer manufacturer = (ManufacturerContainer)Assert.Single(request.Manufacturers);
			Assert.Equal("default", manufacturer.ID);
			Assert.Equal("util", manufacturer.UtilConnectionString);
			CompanyContainer company = (CompanyContainer)Assert.Single(manufacturer.Companies);
			Assert.Equal("01", company.Division);
			Assert.Equal("Data Source=db1;", company.ConnectionString);

			new Configure("").AppendRequestDocument(request, "/gateway", "second", "", "", "");
			Assert.Equal("/gateway", request.InstallPath);
			Assert.Equal(2, request.Manufacturers.Count);
		}

		[Fact]
		public void DecryptReversesTheStoredScheme()
		{
			string stored = new string(new[] { (char)101, (char)202, (char)88, (char)194, (char)81 });
			Assert.Equal("Admin", new Configure("").Decrypt(stored, 61380));
			Assert.Equal("", new Configure("").Decrypt("  ", 61380));
		}

		[Fact]
		public void GetCompanyDatabasesNamesTheWrongFileAndTheMissingFile()
		{
			Configure configure = new Configure("");
			Assert.StartsWith("ERROR: This is not the <b>UTIL.DBC</b> file.", configure.GetCompanyDatabases(Path.Combine(Folder, "other.dbc")));
			Assert.StartsWith("ERROR: This file doesn't exist or cannot be accessed from this machine.", configure.GetCompanyDatabases(Path.Combine(Folder, "util", "util.dbc")));
		}

		[Fact]
		public void FileExistsTellsWhetherTheFileIsThere()
		{
			string path = Path.Combine(Folder, "util.dbc");
			Configure configure = new Configure("");
			Assert.False(configure.FileExists(path));
			File.WriteAllText(path, "");
			Assert.True(configure.FileExists(path));
		}

		[Fact]
		public void TestIISReadsTheVersionFromTheRegistryOrReportsItMissing()
		{
			using (RegistryKey key = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Microsoft\\InetStp"))
				key.SetValue("VersionString", "Version 10.0");
			try
			{
				Assert.Equal("Version 10.0", new Configure("").TestIIS(""));
			}
			finally
			{
				Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\\Microsoft\\InetStp");
			}
			Assert.Equal("ERROR Exception: Determining IIS version.", new Configure("").TestIIS(""));
		}
	}
}
