using System.Collections;
using System.Xml.Serialization;

namespace Configuration.Documents.Connections
{
	/// <summary>
	/// The company databases of a util database, as GetCompanyDatabases returns them.
	/// Companies is an untyped ArrayList, so the XmlArrayItem type is what lets the serializer
	/// read and write each company element.
	/// </summary>
	[XmlRoot("connection")]
	public class Connection
	{
		//Company Array
		[XmlArray("companies"), XmlArrayItem("company", typeof(CompanyConnContainer))]
		public ArrayList Companies;
	}

	/// <summary>
	/// One company's connection.
	/// </summary>
	public class CompanyConnContainer
	{
		//Division
		[XmlAttribute("division")] public string Division;
		//Connection String
		[XmlAttribute("connectionstring")] public string ConnectionString;
		//True for a SQL Server database, false for FoxPro
		[XmlAttribute("issql")] public bool IsSQL;
	}
}
