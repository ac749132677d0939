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
			if (path == null || !File.Exists(path))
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
			string tables = Path.Combine(Folder, database);
			if (!query.Function)
				return ReadTable(Directory.Exists(tables) ? Directory.GetFiles(tables, "*.tsv").FirstOrDefault(file => Path.GetFileNameWithoutExtension(file).Equals(query.Source, StringComparison.OrdinalIgnoreCase)) : null)
					?? throw new SqlError(208, 16, "Invalid object name '" + query.Source + "'.");
			if (!query.Source.Equals("sys.fn_listextendedproperty", StringComparison.OrdinalIgnoreCase))
				throw new SqlError(208, 16, "Invalid object name '" + query.Source + "'.");
			// fn_listextendedproperty(N'name', ...): objtype, objname, name and value of the
			// database's property of that name.
			Table stored = ReadTable(Path.Combine(tables, "sys.extended_properties.tsv"));
			Table properties = new Table();
			properties.Columns.AddRange(new[] { "objtype", "objname", "name", "value" });
			foreach (string[] row in stored == null ? new List<string[]>() : stored.Rows)
				if (query.Argument == row[0])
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
			int[] picked = query.Column == null ? Enumerable.Range(0, source.Columns.Count).ToArray() : new[] { ordinal(query.Column) };
			IEnumerable<string[]> rows = source.Rows;
			if (query.OrderBy != null)
			{
				int key = ordinal(query.OrderBy);
				rows = rows.OrderBy(row => Cell(row, key), StringComparer.OrdinalIgnoreCase);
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
	/// SELECT * | column FROM table | function(N'name', ...) [ORDER BY column]
	/// </summary>
	public class Query
	{
		public string Column;
		public string Source;
		public bool Function;
		/// <summary>The function's first argument, a string.</summary>
		public string Argument;
		public string OrderBy;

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
					int start = sql.IndexOf('\'', i) + 1, end = sql.IndexOf('\'', start);
					if (end < 0)
						end = sql.Length;
					tokens.Add("'" + sql.Substring(start, end - start));
					i = end + 1;
				}
				else if (char.IsLetterOrDigit(c) || c == '_')
				{
					int start = i;
					while (i < sql.Length && (char.IsLetterOrDigit(sql[i]) || sql[i] == '_'))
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
				query.Column = query.Name();
			query.Expect("FROM");
			query.Source = query.Name();
			if (query.Accept("("))
			{
				query.Function = true;
				string first = query.Peek();
				if (first != null && first.StartsWith("'"))
					query.Argument = first.Substring(1);
				while (!query.Accept(")"))
				{
					if (query.Peek() == null)
						throw new SqlError(102, 15, "Incorrect syntax near '('.");
					query.Position++;
				}
			}
			if (query.Accept("ORDER"))
			{
				query.Expect("BY");
				query.OrderBy = query.Name();
			}
			if (query.Peek() != null)
				throw new SqlError(102, 15, "Incorrect syntax near '" + query.Peek() + "'.");
			return query;
		}
	}
}
