using System;
using System.IO;
using System.Text;
using System.Xml.Serialization;
using Configuration.Documents.Connections;
using SqlServerStandIn;
using Xunit;

namespace Configuration.Tests
{
	/// <summary>
	/// Configure against the SQL Server stand-in of stubs/SqlServer, started on a free port over a
	/// data folder written here: the login Admin with the password Alpha and a system database.
	/// </summary>
	public class SqlConfigureTests : IDisposable
	{
		private readonly string Folder = Path.Combine(Path.GetTempPath(), "sql-" + Guid.NewGuid().ToString("N"));
		private readonly TdsServer Server;

		public SqlConfigureTests()
		{
			Directory.CreateDirectory(Path.Combine(Folder, "M2MSystem"));
			File.WriteAllText(Path.Combine(Folder, "logins.tsv"), "name\tpassword\nAdmin\tAlpha\n");
			Server = new TdsServer(0, Folder);
			Server.Start();
		}

		public void Dispose()
		{
			Server.Stop();
			Directory.Delete(Folder, true);
		}

		private string Connection(string password)
		{
			return "Data Source=127.0.0.1," + Server.Port + ";Initial Catalog=M2MSystem;User ID=Admin;Password=" + password + ";";
		}

		[Fact]
		public void TestConnectionSqlGivesTrueOrTheServersError()
		{
			Configure configure = new Configure("");
			Assert.Equal("true", configure.TestConnectionSql(Connection("Alpha")));
			Assert.StartsWith("Login failed for user 'Admin'.", configure.TestConnectionSql(Connection("wrong")));
		}

		[Fact]
		public void GetCompanyDatabases500ListsTheCompaniesWithDecryptedCredentials()
		{
			// "Admin" and "Alpha" as the util database stores them.
			string user = "e\u00caX\u00c2Q", password = "e\u00d2c\u00ccN";
			File.WriteAllText(Path.Combine(Folder, "M2MSystem", "utcomp.tsv"),
				"frecid\tfcsqlserver\tfcsqldb\tfcsqluser\tfcsqlpass\n02\tdb2\tM2M02\t" + user + "\t" + password + "\n01 \tdb1\tM2M01\t" + user + "\t" + password + "\n", Encoding.UTF8);

			string xml = new Configure("").GetCompanyDatabases500(Connection("Alpha"));
			Connection connection = (Connection)new XmlSerializer(typeof(Connection)).Deserialize(new StringReader(xml));

			Assert.Equal(2, connection.Companies.Count);
			CompanyConnContainer first = (CompanyConnContainer)connection.Companies[0];
			Assert.Equal("01", first.Division);
			Assert.Equal("Data Source=db1;Initial Catalog=M2M01;User ID=Admin;Password=Alpha;", first.ConnectionString);
			Assert.True(first.IsSQL);
			Assert.Equal("02", ((CompanyConnContainer)connection.Companies[1]).Division);

			Assert.StartsWith("ERROR: Failure querying database.", new Configure("").GetCompanyDatabases500(Connection("wrong")));
		}
	}
}
