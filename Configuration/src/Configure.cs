using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections;
using System.Data;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Text;
using System.IO;
using Microsoft.Win32;
using RalmeNix.Documents.Configuration;
using Configuration.Documents.Connections;

namespace Configuration
{
	public class Configure : Entity
	{
		public Configure(string Path) : base(string.Empty)
		{
			ConfigurationPath = Path;
		}

		public string ReadFile(string DataXML)
		{
			string ReadFile = default;
			FileInfo objFile;
			StreamReader sr = null;

			try
			{
				objFile = new FileInfo(ConfigurationPath);
				objFile.Attributes = FileAttributes.Normal;
				sr = objFile.OpenText();
				ReadFile = sr.ReadToEnd().Trim();

				if (string.IsNullOrEmpty(ReadFile))
					ReadFile = "<gateway/>";
			}
			catch (Exception ex)
			{
                throw new ApplicationException("Failure Reading File: " + ConfigurationPath, ex);
			}

			finally
			{
				if (sr != null)
				{
					sr.Close();
					sr = null;
				}

				objFile = null;
			}

			return ReadFile;
		}

		public string WriteFile(string DataXML)
		{
			FileInfo objFile = new FileInfo(ConfigurationPath);
			StreamWriter sw;
			string WriteFile;

			try
			{
				if (! objFile.Exists)
					sw = File.CreateText(ConfigurationPath);

				else
				{
					objFile.Attributes = FileAttributes.Normal;
					sw = objFile.CreateText();
				}

				// replace the configuration document utf tag to utf-8 so SQL Server doesn't die
				DataXML = DataXML.Replace("utf-16", "utf-8");

				// write the file
				sw.Write(DataXML);
				sw.Close();
			}

			catch (Exception ex)
			{
                throw new ApplicationException("Failure Writing File: " + ConfigurationPath + " - " + DataXML, ex);
			}

			finally
			{
				sw = default;
				objFile = default;
				WriteFile = string.Empty;
			}

			return WriteFile;
		}

		public string GetConfigurationPath(string DataXML)
		{
			return ConfigurationPath;
		}

		public string TestConnectionOle(string sConnection)
		{
			string TestConnectionOle;
			var objCmd = new OleDbCommand();

			try
			{
				// set the connection
				objCmd.Connection = OleConnection(sConnection);
				TestConnectionOle = "true";
			}

			catch (Exception ex)
			{
				TestConnectionOle = ex.Message;
			}

			return TestConnectionOle;
		}

		public string TestConnectionSql(string sConnection)
		{
			string TestConnectionSql;

			try
			{
				DataConnection(sConnection);
				TestConnectionSql = "true";
			}

			catch (Exception ex)
			{
				TestConnectionSql = ex.Message;
			}

			return TestConnectionSql;
		}

		public string GetCompanyDatabases(string sUtilPath)
		{
			string GetCompanyDatabases = default;
			var sValue = new StringBuilder();
			var objCmd = new OleDbCommand();
			OleDbDataReader objReader;
			bool bSQL;
			Connection connection = new Connection();
			GetCompanyDatabases = string.Empty;
			CompanyConnContainer objCompany;

			try
			{
				try
				{
					try
					{
						// check to make sure the path is utilize UTIL.DBC file
						if (IsValidFile(sUtilPath.ToUpper(), "UTIL.DBC"))
						{
							// check to make sure the path can be accessed or exists
							if (!FileExists(sUtilPath))
							{
								GetCompanyDatabases = "ERROR: This file doesn't exist or cannot be accessed from this machine.<BR>Please check your configuration and browse to the <b>UTIL.DBC</b> file.";
								return GetCompanyDatabases;
							}
						}
						else
						{
							GetCompanyDatabases = "ERROR: This is not the <b>UTIL.DBC</b> file.<BR>Please browse to the <b>UTIL.DBC</b> file.";
							return GetCompanyDatabases;
						}
					}

					catch (Exception ex)
					{
						GetCompanyDatabases = "ERROR: Failure accessing the <b>UTIL.DBC</b> file. EXP=" + ex.Message;
						return GetCompanyDatabases;
					}

					try
					{
						// set the connection
						objCmd.Connection = OleConnection(OleConnectionString(sUtilPath));
						objCmd.CommandText = "Select * from UTComp order by frecid";
						objReader = objCmd.ExecuteReader();
					}

					catch (Exception ex)
					{
						GetCompanyDatabases = "ERROR: Failure querying database.  Please check your permissions to the '" + sUtilPath.ToUpper() + "' file for the anonymous user. EXP=" + ex.Message;
						return GetCompanyDatabases;
					}

					try
					{
						connection.Companies = new ArrayList();

						// loop through the reader
						while (objReader.Read() != false)
						{
							try
							{
								bSQL = objReader.GetBoolean(objReader.GetOrdinal("flsql"));
							}

							catch (Exception)
							{
								bSQL = false;
							}

							// clear the connection string
							sValue.Remove(0, sValue.Length);

							// fox or sql
							if (! bSQL)
							{
								// get the connection for the UTDataPath
								sValue.Append(OleConnectionString(objReader.GetString(objReader.GetOrdinal("fcdatabase")).Trim() + "m2mdata.dbc"));
							}

							else
							{
								// create the connection string
								// ******************************************* Data Source ***********************************************************************
								sValue.Append("Data Source=");
								sValue.Append(objReader.GetString(objReader.GetOrdinal("fcSQLServer")).Trim());
								sValue.Append(";Initial Catalog=");
								sValue.Append(objReader.GetString(objReader.GetOrdinal("fcSQLDB")).Trim());
								sValue.Append(";User ID=");
								// decrypt the user ID
								sValue.Append(Decrypt(objReader.GetString(objReader.GetOrdinal("fcsqluser")).Trim(), 61380));
								sValue.Append(";Password=");
								// decrypt the password
								sValue.Append(Decrypt(objReader.GetString(objReader.GetOrdinal("fcsqlpass")).Trim(), 61380));
								sValue.Append(";");
							}

							objCompany = new CompanyConnContainer();
							objCompany.Division = objReader.GetString(objReader.GetOrdinal("frecid")).Trim();
							objCompany.ConnectionString = sValue.ToString();
							objCompany.IsSQL = bSQL;
							connection.Companies.Add(objCompany);
		                    objCompany = null;
						}
					}

					catch (Exception ex)
					{
						throw new ApplicationException("Failure reading database.  Please check your permissions to the '" + sUtilPath.ToUpper() + "' file for the anonymous user.", ex);
					}
				}

				catch (Exception ex)
				{
					throw new ApplicationException("Failure getting company databases.", ex);
				}
			}

			finally
			{
				sValue = default;
			}

			GetCompanyDatabases = Serialize(connection, typeof(Connection));

			return GetCompanyDatabases;
		}

		public string GetCompanyDatabases500(string sUtilConnection)
		{
			SqlDataReader objReader = default;
			string GetCompanyDatabases;
			StringBuilder sValue;
			Connection connection = new Connection();
			GetCompanyDatabases = string.Empty;
			CompanyConnContainer objCompany;

			try
			{
				try
				{
					try
					{
						// query the database
						objReader = QueryData("Select * from UTComp order by frecid", sUtilConnection);
					}

					catch (Exception)
					{
						GetCompanyDatabases = "ERROR: Failure querying database.  Please check your permissions to the '" + sUtilConnection.ToUpper() + "' file for the anonymous user.";
						return GetCompanyDatabases;
					}

					try
					{
						connection.Companies = new ArrayList();

						// loop through the reader
						while (objReader.Read() != false)
						{
							// clear the connection string
							sValue = new StringBuilder("Data Source=");

							// create the connection string
							// ******************************************* Data Source ***********************************************************************
							sValue.Append(objReader.GetString(objReader.GetOrdinal("fcSQLServer")).Trim());
							sValue.Append(";Initial Catalog=");
							sValue.Append(objReader.GetString(objReader.GetOrdinal("fcSQLDB")).Trim());
							sValue.Append(";User ID=");
							// decrypt the user ID
							sValue.Append(Decrypt(objReader.GetString(objReader.GetOrdinal("fcsqluser")).Trim(), 61380));
							sValue.Append(";Password=");
							// decrypt the password
							sValue.Append(Decrypt(objReader.GetString(objReader.GetOrdinal("fcsqlpass")).Trim(), 61380));
							sValue.Append(";");

							objCompany = new CompanyConnContainer();
							objCompany.Division = objReader.GetString(objReader.GetOrdinal("frecid")).Trim();
							objCompany.ConnectionString = sValue.ToString();
							objCompany.IsSQL = true;
							connection.Companies.Add(objCompany);
							objCompany = null;
						}
					}

					catch (Exception)
					{
						GetCompanyDatabases = "ERROR: Failure reading database.  Please check your permissions to the '" + sUtilConnection.ToUpper() + "' file for the anonymous user.";
						return GetCompanyDatabases;
					}
				}

				catch (Exception ex)
				{
					throw new ApplicationException("Failure getting company databases for 5.00.", ex);
				}
			}

			finally
			{
				if (objReader != null && !objReader.IsClosed)
					objReader.Close();

				objReader = default;
				sValue = default;
			}

			GetCompanyDatabases = Serialize(connection, typeof(Connection));

			return GetCompanyDatabases;
		}

		private string OleConnectionString(string txtOleDB)
		{
			return "Provider=VFPOLEDB.1;Data Source=" + txtOleDB + ";Mode=Share Deny None;User ID=;Password=;Exclusive=No;BackgroundFetch=No;Collate=Machine;";

		}

		public Gateway AppendRequestDocument(Gateway RequestDocument, string sInstallPath, string sMfgID, string sUtilConnection, string sConnection, string sDivision)
		{
			ManufacturerContainer objManufacturer = new ManufacturerContainer();
			CompanyContainer objCompany = new CompanyContainer();

			if (!string.IsNullOrEmpty(sInstallPath))
				RequestDocument.InstallPath = sInstallPath;

			objManufacturer.ID = sMfgID;
			objManufacturer.UtilConnectionString = sUtilConnection;

			objManufacturer.Companies = new ArrayList();

			objCompany.ConnectionString = sConnection;
			objCompany.Division = sDivision;
			objManufacturer.Companies.Add(objCompany);

			RequestDocument.Manufacturers.Add(objManufacturer);

			return RequestDocument;
		}

		public string Decrypt(object Value, object Key)
		{
			string Decrypt = "";

			string theDecryption = "";
			string Character;
			long KeyValue = 0L;

			try
			{
				Value = Strings.Trim(Conversions.ToString(Value));

				if (Conversions.ToString(Value) == "")
					Decrypt = "";

				KeyValue = Conversions.ToLong(Conversion.Int(31 + Conversions.ToDouble(Key) % 224));
				int i = Strings.Len(Value);
				int c;
				for (c = 1; c <= i; c = checked(c + 1))
				{
					Character = Strings.Mid(Conversions.ToString(Value), c, 1);
					if (Strings.Asc(Character) == 10)
					{
						theDecryption = theDecryption + "\n";
					}
					else if (Strings.Asc(Character) == 13)
					{
						theDecryption = theDecryption + "\r";
					}
					else
					{
						var j = checked((int)(Strings.Asc(Character) - KeyValue - 31L));
						var k = default(string);
						if (j < 0)
							k = Conversions.ToString(Strings.Chr(checked(255 - (0 - j) % 224 - 1)));
						else
						{
							k = Conversions.ToString(Strings.Chr(checked(31 + j % 224 - 1)));
						}
						theDecryption += k;
						KeyValue = Strings.Asc(Character);
					}
				}
				Decrypt = theDecryption;
			}

			catch (Exception ex)
			{
				throw new ApplicationException("Failure decrypting user id or password.", ex);
			}

			return Decrypt;
		}

		public string TestMDAC(string DataXML)
		{
			string TestMDAC;
			RegistryKey Classes;
			RegistryKey MDACVER;

			object MDAC = default;

			try
			{
				// get the contents of the registry
				Classes = Registry.ClassesRoot;
				MDACVER = Classes.OpenSubKey("MDACVer.Version");

				// get the next key for the current version
				MDACVER = MDACVER.OpenSubKey("CurVer");
				// check if there are sub keys
				if (MDACVER.ValueCount > 0)
				{
					// get the names of all the registry sub keys
					Array objSubKeys = MDACVER.GetValueNames();

					// loop through the names
					foreach (string sItem in objSubKeys)
					{
						// get the registry value
						MDAC = MDACVER.GetValue(sItem);
						// exit the loop
						break;
					}
				}

				if (MDAC == null)
					TestMDAC = "ERROR: MDAC is not installed.";
				else
				{
					TestMDAC = Conversions.ToString(MDAC);
				}
			}

			catch (Exception)
			{
				TestMDAC = "ERROR Exception: MDAC is not installed.";
			}

			return TestMDAC;
		}

		public string TestOperatingSystem(string DataXML)
		{
			string TestOperatingSystem;
			RegistryKey Local;
			RegistryKey NT;

			try
			{
				Local = Registry.LocalMachine;
				NT = Local.OpenSubKey("SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion");
				TestOperatingSystem = Conversions.ToString(NT.GetValue("ProductName"));

				if (TestOperatingSystem == null)
					TestOperatingSystem = "ERROR: Determining operating system.";
			}

			catch (Exception)
			{
				TestOperatingSystem = "ERROR Exception: Determining operating system.";
			}

			return TestOperatingSystem;
		}

		public string TestOperatingSystemSP(string DataXML)
		{

			string TestOperatingSystemSP;
			RegistryKey Local;
			RegistryKey NT;

			try
			{
				Local = Registry.LocalMachine;
				NT = Local.OpenSubKey("SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion");
				TestOperatingSystemSP = Conversions.ToString(NT.GetValue("CSDVersion"));

				if (TestOperatingSystemSP == null)
					TestOperatingSystemSP = "ERROR: Determining operating system service pack.";
			}

			catch (Exception)
			{
				TestOperatingSystemSP = "ERROR Exception: Determining operating system service pack.";
			}

			return TestOperatingSystemSP;
		}

		public string TestIIS(string DataXML)
		{

			string TestIIS;
			RegistryKey Local;
			RegistryKey IIS;

			try
			{
				Local = Registry.LocalMachine;
				IIS = Local.OpenSubKey("SOFTWARE\\Microsoft\\InetStp");
				TestIIS = Conversions.ToString(IIS.GetValue("VersionString"));

				if (TestIIS == null)
					TestIIS = "ERROR: Determining IIS version.";

			}

			catch (Exception)
			{
				TestIIS = "ERROR Exception: Determining IIS version.";
			}

			return TestIIS;
		}

		public string TestIE(string DataXML)
		{
			string TestIE;
			RegistryKey Local;
			RegistryKey IE;

			TestIE = string.Empty;

			try
			{

				Local = Registry.LocalMachine;
				IE = Local.OpenSubKey("SOFTWARE\\Microsoft\\Internet Explorer");
				TestIE = Conversions.ToString(IE.GetValue("Version"));

				if (TestIE == null)
					TestIE = "ERROR: Determining IE version.";
			}

			catch (Exception)
			{
				TestIE = "ERROR Exception: Determining IE version.";
			}

			return TestIE;
		}

		public string TestFrameworkSP(string DataXML)
		{
			string TestFrameworkSP;
			RegistryKey Local;
			RegistryKey Framework;

			try
			{
				Local = Registry.LocalMachine;
				Framework = Local.OpenSubKey("SOFTWARE\\Microsoft\\Updates\\.NETFramework\\1.0\\S321884");
				TestFrameworkSP = Conversions.ToString(Framework.GetValue("Description"));

				if (TestFrameworkSP == null)
					TestFrameworkSP = "ERROR: Determining .Net Framework SP.";
			}

			catch (Exception)
			{
				TestFrameworkSP = "ERROR Exception: Determining .Net Framework SP.";
			}

			return TestFrameworkSP;
		}

		private bool IsValidFile(string sFilePath, string sValidName)
		{
			bool IsValidFile;

			try
			{
				IsValidFile = false;

				// check to make sure the path is utilize UTIL.DBC file
				if (sFilePath.IndexOf(sValidName) > 0)
					IsValidFile = true;
            }
			catch (Exception ex)
			{
				throw new ApplicationException("Error checking if file has the correct name.", ex);
			}
			return IsValidFile;
		}

		public bool FileExists(string sFilePath)
		{
			FileInfo objFile;
			bool FileExists;

			try
			{
				// check for the file existance
				objFile = new FileInfo(sFilePath);
				FileExists = false;

				if (objFile.Exists)
					FileExists = true;
            }
			catch (Exception ex)
			{
				throw new ApplicationException("Error checking if file exists.", ex);
			}
			finally
			{
				objFile = default;
			}
            return FileExists;
		}

	}
}
