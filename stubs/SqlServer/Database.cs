// Stand-in for SQL Server: the data it serves and the statements it answers.
//
// The data folder holds logins.tsv (columns name and password: the logins the server accepts)
// and one sub-folder a database. In a database folder each TABLE.tsv file is a table: its first
// line the column names, each further line a row, values separated by tabs, all strings.
// sys.extended_properties.tsv (columns name and value) holds the database's extended properties.
// master, model, msdb and tempdb always exist; a login without a database uses master.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace SqlServerStandIn
{
	public class SqlError : Exception
	{
		public readonly int Number;
		public readonly byte Class;

		public SqlError(int number, byte errorClass, string message) : base(message)
		{
			Number = number;
			Class = errorClass;
		}
	}

	public class Table
	{
		public List<string> Columns = new List<string>();
		public List<string[]> Rows = new List<string[]>();
	}

	public class Database
	{
		public static readonly string[] SystemDatabases = { "master", "model", "msdb", "tempdb" };
		private readonly string Folder;

		public Database(string folder)
		{
			Folder = folder;
		}

		public bool CheckLogin(string user, string password)
		{
			Table logins = ReadTable(Path.Combine(Folder, "logins.tsv"));
			return logins != null && logins.Rows.Any(row => row.Length > 1 && row[0] == user && row[1] == password);
		}

		/// <summary>The database's name as stored, or null when there is no such database.</summary>
		public string Find(string name)
		{
			return DatabaseNames().FirstOrDefault(known => string.Equals(known, name, StringComparison.OrdinalIgnoreCase));
		}

		private IEnumerable<string> DatabaseNames()
		{
			return SystemDatabases.Concat(Directory.GetDirectories(Folder).Select(Path.GetFileName)).Distinct(StringComparer.OrdinalIgnoreCase);
		}

		private static Table ReadTable(string path)
		{
			if (!File.Exists(path))
				return null;
			string[] lines = File.ReadAllLines(path, Encoding.UTF8).Where(line => line.Length > 0).ToArray();
			Table table = new Table();
			table.Columns.AddRange(lines[0].Split('\t'));
			foreach (string line in lines.Skip(1))
				table.Rows.Add(line.Split('\t'));
			return table;
		}

		private Table Source(Query query, string database)
		{
			if (query.Source.Equals("sys.databases", StringComparison.OrdinalIgnoreCase))
			{
				Table list = new Table();
				list.Columns.Add("name");
				list.Rows.AddRange(DatabaseNames().Select(name => new[] { name }));
				return list;
			}
			if (!query.Function)
				return ReadTable(Path.Combine(Folder, database, query.Source + ".tsv")) ?? throw new SqlError(208, 16, "Invalid object name '" + query.Source + "'.");
			if (!query.Source.Equals("sys.fn_listextendedproperty", StringComparison.OrdinalIgnoreCase))
				throw new SqlError(208, 16, "Invalid object name '" + query.Source + "'.");
			// fn_listextendedproperty(name, ...): objtype, objname, name and value of the
			// database's properties, only the named one when the first argument is a string.
			Table stored = ReadTable(Path.Combine(Folder, database, "sys.extended_properties.tsv"));
			Table properties = new Table();
			properties.Columns.AddRange(new[] { "objtype", "objname", "name", "value" });
			foreach (string[] row in stored == null ? new List<string[]>() : stored.Rows)
				if (query.Arguments.Count == 0 || query.Arguments[0] == null || query.Arguments[0] == row[0])
					properties.Rows.Add(new[] { null, null, row[0], row.Length > 1 ? row[1] : null });
			return properties;
		}

		/// <summary>Runs a SELECT against the database; the result's values are strings.</summary>
		public Table Select(string sql, string database)
		{
			Query query = Query.Parse(sql);
			Table source = Source(query, database);
			Func<string, int> ordinal = column =>
			{
				int index = source.Columns.FindIndex(name => name.Equals(column, StringComparison.OrdinalIgnoreCase));
				if (index < 0)
					throw new SqlError(207, 16, "Invalid column name '" + column + "'.");
				return index;
			};
			int[] picked = query.Columns == null ? Enumerable.Range(0, source.Columns.Count).ToArray() : query.Columns.Select(ordinal).ToArray();
			IEnumerable<string[]> rows = source.Rows;
			if (query.OrderBy != null)
			{
				int key = ordinal(query.OrderBy);
				rows = query.Descending
					? rows.OrderByDescending(row => Cell(row, key), StringComparer.OrdinalIgnoreCase)
					: rows.OrderBy(row => Cell(row, key), StringComparer.OrdinalIgnoreCase);
			}
			Table result = new Table();
			result.Columns.AddRange(picked.Select(index => source.Columns[index]));
			result.Rows.AddRange(rows.Select(row => picked.Select(index => Cell(row, index)).ToArray()));
			return result;
		}

		private static string Cell(string[] row, int index)
		{
			return index < row.Length ? row[index] : null;
		}
	}

	/// <summary>
	/// SELECT * | column, ... FROM table | function(arguments) [ORDER BY column [ASC|DESC]]
	/// </summary>
	public class Query
	{
		public List<string> Columns;
		public string Source;
		public bool Function;
		public List<string> Arguments = new List<string>();
		public string OrderBy;
		public bool Descending;

		private readonly List<string> Tokens = new List<string>();
		private int Position;

		private static List<string> Tokenize(string sql)
		{
			List<string> tokens = new List<string>();
			int i = 0;
			while (i < sql.Length)
			{
				char c = sql[i];
				if (char.IsWhiteSpace(c) || c == ';')
					i++;
				else if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < sql.Length && sql[i + 1] == '\''))
				{
					// A string literal keeps its opening quote so that it differs from a name.
					int start = sql.IndexOf('\'', i) + 1;
					StringBuilder text = new StringBuilder("'");
					for (i = start; i < sql.Length; i++)
					{
						if (sql[i] == '\'' && i + 1 < sql.Length && sql[i + 1] == '\'')
							text.Append(sql[++i]);
						else if (sql[i] == '\'')
							break;
						else
							text.Append(sql[i]);
					}
					i++;
					tokens.Add(text.ToString());
				}
				else if (c == '[')
				{
					int end = sql.IndexOf(']', i);
					tokens.Add(sql.Substring(i + 1, end - i - 1));
					i = end + 1;
				}
				else if (char.IsLetterOrDigit(c) || c == '_' || c == '@' || c == '#')
				{
					int start = i;
					while (i < sql.Length && (char.IsLetterOrDigit(sql[i]) || sql[i] == '_' || sql[i] == '@' || sql[i] == '#' || sql[i] == '$'))
						i++;
					tokens.Add(sql.Substring(start, i - start));
				}
				else
				{
					tokens.Add(c.ToString());
					i++;
				}
			}
			return tokens;
		}

		private string Peek()
		{
			return Position < Tokens.Count ? Tokens[Position] : null;
		}

		private bool Accept(string word)
		{
			if (Peek() == null || !Peek().Equals(word, StringComparison.OrdinalIgnoreCase))
				return false;
			Position++;
			return true;
		}

		private string Next()
		{
			string token = Peek();
			if (token == null || token == "'" || (token.Length == 1 && !char.IsLetterOrDigit(token[0])))
				throw new SqlError(102, 15, "Incorrect syntax near '" + (token ?? "end of statement") + "'.");
			Position++;
			return token;
		}

		private void Expect(string word)
		{
			if (!Accept(word))
				throw new SqlError(102, 15, "Incorrect syntax near '" + (Peek() ?? word) + "'.");
		}

		/// <summary>A name, with its dotted parts (schema.table) joined.</summary>
		private string Name()
		{
			string name = Next();
			while (Accept("."))
				name += "." + Next();
			return name;
		}

		public static Query Parse(string sql)
		{
			Query query = new Query();
			query.Tokens.AddRange(Tokenize(sql));
			query.Expect("SELECT");
			if (!query.Accept("*"))
			{
				query.Columns = new List<string>();
				do
					query.Columns.Add(query.Name());
				while (query.Accept(","));
			}
			query.Expect("FROM");
			query.Source = query.Name();
			if (query.Source.StartsWith("dbo.", StringComparison.OrdinalIgnoreCase))
				query.Source = query.Source.Substring(4);
			if (query.Accept("("))
			{
				query.Function = true;
				while (!query.Accept(")"))
				{
					string argument = query.Peek();
					if (argument == null)
						throw new SqlError(102, 15, "Incorrect syntax near '('.");
					query.Position++;
					if (argument != ",")
						query.Arguments.Add(argument.StartsWith("'") ? argument.Substring(1) : null);
				}
			}
			if (query.Accept("ORDER"))
			{
				query.Expect("BY");
				query.OrderBy = query.Name();
				query.Descending = query.Accept("DESC");
				if (!query.Descending)
					query.Accept("ASC");
			}
			if (query.Peek() != null)
				throw new SqlError(102, 15, "Incorrect syntax near '" + query.Peek() + "'.");
			return query;
		}
	}
}
