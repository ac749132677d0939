using System;
using System.Data;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.IO;
using System.Xml.Serialization;

namespace Configuration
{
	/// <summary>
	/// Base of Configure: the configuration file's path, opened connections and the XML
	/// serializer that its documents share.
	/// </summary>
	public class Entity
	{
		protected string ConfigurationPath;

		public Entity(string Path)
		{
			ConfigurationPath = Path;
		}

		/// <summary>
		/// An opened OLE DB connection; the caller closes it.
		/// </summary>
		protected OleDbConnection OleConnection(string ConnectionString)
		{
			OleDbConnection Connection = new OleDbConnection(ConnectionString);
			Connection.Open();
			return Connection;
		}

		/// <summary>
		/// An opened SQL Server connection; the caller closes it.
		/// </summary>
		protected SqlConnection DataConnection(string ConnectionString)
		{
			SqlConnection Connection = new SqlConnection(ConnectionString);
			Connection.Open();
			return Connection;
		}

		/// <summary>
		/// The rows of a query; closing the reader closes its connection.
		/// </summary>
		protected SqlDataReader QueryData(string Sql, string ConnectionString)
		{
			SqlCommand Command = new SqlCommand(Sql, DataConnection(ConnectionString));
			return Command.ExecuteReader(CommandBehavior.CloseConnection);
		}

		/// <summary>
		/// The XML text of a document, written as the wizard writes its configuration.
		/// </summary>
		protected string Serialize(object serialized, Type documentType)
		{
			StringWriter OutputStream = new StringWriter();
			new XmlSerializer(documentType).Serialize(OutputStream, serialized);
			return OutputStream.ToString();
		}
	}
}
