// Stand-in for SQL Server: the TDS 7.4 side. It answers PRELOGIN with encryption not supported,
// so the client sends LOGIN7 in clear, checks the login, and answers each SQL batch (a SELECT,
// see Database.cs) with nvarchar columns.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace SqlServerStandIn
{
	public class TdsServer
	{
		private const byte PreLogin = 0x12, Login7 = 0x10, SqlBatch = 0x01, TabularResult = 0x04;
		private const int PacketSize = 4096;
		/// <summary>LCID 1033, case-insensitive (SQL_Latin1_General_CP1_CI_AS), for the server and its columns.</summary>
		private static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
		private readonly TcpListener Listener;
		private readonly Database Data;

		public TdsServer(int port, string dataFolder)
		{
			Listener = new TcpListener(IPAddress.Loopback, port);
			Data = new Database(dataFolder);
		}

		public int Port
		{
			get { return ((IPEndPoint)Listener.LocalEndpoint).Port; }
		}

		public void Start()
		{
			Listener.Start();
			new Thread(Accept) { IsBackground = true }.Start();
		}

		public void Stop()
		{
			Listener.Stop();
		}

		private void Accept()
		{
			try
			{
				while (true)
				{
					TcpClient client = Listener.AcceptTcpClient();
					new Thread(() => Serve(client)) { IsBackground = true }.Start();
				}
			}
			catch (SocketException)
			{
				// stopped
			}
			catch (ObjectDisposedException)
			{
			}
		}

		private void Serve(TcpClient client)
		{
			using (client)
			using (NetworkStream stream = client.GetStream())
			{
				string database = null;
				try
				{
					byte type;
					byte[] message;
					while ((message = Receive(stream, out type)) != null)
					{
						if (type == PreLogin)
							Send(stream, PreLoginAnswer());
						else if (type == Login7)
						{
							database = Login(stream, message);
							if (database == null)
								return;
						}
						else if (type == SqlBatch && database != null)
							Send(stream, Batch(message, database));
					}
				}
				catch (IOException)
				{
				}
			}
		}

		/// <summary>One message, which may span several packets; null when the client has gone.</summary>
		private static byte[] Receive(Stream stream, out byte type)
		{
			MemoryStream message = new MemoryStream();
			byte[] header = new byte[8];
			type = 0;
			while (true)
			{
				if (!ReadFully(stream, header, 8))
					return null;
				type = header[0];
				byte[] body = new byte[((header[2] << 8) | header[3]) - 8];
				if (!ReadFully(stream, body, body.Length))
					return null;
				message.Write(body, 0, body.Length);
				if ((header[1] & 0x01) != 0)
					return message.ToArray();
			}
		}

		private static bool ReadFully(Stream stream, byte[] buffer, int count)
		{
			int read = 0;
			while (read < count)
			{
				int n = stream.Read(buffer, read, count - read);
				if (n <= 0)
					return false;
				read += n;
			}
			return true;
		}

		private static void Send(Stream stream, byte[] message)
		{
			int offset = 0;
			byte packet = 1;
			do
			{
				int length = Math.Min(PacketSize - 8, message.Length - offset);
				bool last = offset + length == message.Length;
				byte[] header = { TabularResult, (byte)(last ? 1 : 0), (byte)((length + 8) >> 8), (byte)(length + 8), 0, 0, packet++, 0 };
				stream.Write(header, 0, 8);
				stream.Write(message, offset, length);
				offset += length;
			} while (offset < message.Length);
			stream.Flush();
		}

		private static byte[] PreLoginAnswer()
		{
			// Options: VERSION (6 bytes), ENCRYPTION (1 byte: 2, not supported), INSTOPT, THREADID, MARS.
			byte[][] values = { new byte[] { 14, 0, 0, 0, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[4], new byte[] { 0 } };
			MemoryStream answer = new MemoryStream();
			int offset = values.Length * 5 + 1;
			for (int option = 0; option < values.Length; option++)
			{
				answer.Write(new[] { (byte)option, (byte)(offset >> 8), (byte)offset, (byte)0, (byte)values[option].Length }, 0, 5);
				offset += values[option].Length;
			}
			answer.WriteByte(0xFF);
			foreach (byte[] value in values)
				answer.Write(value, 0, value.Length);
			return answer.ToArray();
		}

		private static string LoginText(byte[] login, int at, bool password = false)
		{
			int offset = BitConverter.ToUInt16(login, at), length = BitConverter.ToUInt16(login, at + 2) * 2;
			byte[] text = new byte[length];
			Array.Copy(login, offset, text, 0, length);
			if (password)
				for (int i = 0; i < length; i++)
				{
					int b = text[i] ^ 0xA5;
					text[i] = (byte)(((b & 0x0F) << 4) | (b >> 4));
				}
			return Encoding.Unicode.GetString(text);
		}

		/// <summary>Answers LOGIN7; the database the session uses, or null when the login failed.</summary>
		private string Login(Stream stream, byte[] login)
		{
			string user = LoginText(login, 40), password = LoginText(login, 44, true), requested = LoginText(login, 68);
			string database = Data.Find(requested.Length == 0 ? "master" : requested);
			MemoryStream answer = new MemoryStream();
			if (!Data.CheckLogin(user, password))
				Error(answer, new SqlError(18456, 14, "Login failed for user '" + user + "'."));
			else if (database == null)
				Error(answer, new SqlError(4060, 11, "Cannot open database \"" + requested + "\" requested by the login. The login failed."));
			else
			{
				EnvChange(answer, 1, database, "master");
				EnvChange(answer, 4, PacketSize.ToString(), PacketSize.ToString());
				// The server's collation, which SqlClient needs to find a column by its name in any case.
				Token(answer, 0xE3, Concat(new byte[] { 7, (byte)Collation.Length }, Collation, new byte[] { 0 }));
				// LOGINACK: interface, TDS version 7.4, program name and version.
				byte[] name = Encoding.Unicode.GetBytes("SQL Server stand-in");
				Token(answer, 0xAD, Concat(new byte[] { 1, 0x74, 0, 0, 4, (byte)(name.Length / 2) }, name, new byte[] { 14, 0, 0, 0 }));
				answer.Write(Done(0, 0), 0, 13);
				Send(stream, answer.ToArray());
				return database;
			}
			answer.Write(Done(0x0002, 0), 0, 13);
			Send(stream, answer.ToArray());
			return null;
		}

		private byte[] Batch(byte[] message, string database)
		{
			// Skip ALL_HEADERS: its first four bytes give its length.
			int headers = BitConverter.ToInt32(message, 0);
			string sql = Encoding.Unicode.GetString(message, headers, message.Length - headers);
			MemoryStream answer = new MemoryStream();
			try
			{
				Table result = Data.Select(sql, database);
				// COLMETADATA: each column nvarchar(4000), named as in the table.
				answer.WriteByte(0x81);
				answer.Write(BitConverter.GetBytes((ushort)result.Columns.Count), 0, 2);
				foreach (string column in result.Columns)
				{
					byte[] name = Encoding.Unicode.GetBytes(column);
					byte[] type = Concat(new byte[] { 0, 0, 0, 0, 0x01, 0x00, 0xE7, 0x40, 0x1F }, Collation, new[] { (byte)column.Length });
					answer.Write(type, 0, type.Length);
					answer.Write(name, 0, name.Length);
				}
				foreach (string[] row in result.Rows)
				{
					answer.WriteByte(0xD1);
					foreach (string value in row)
					{
						byte[] data = value == null ? null : Encoding.Unicode.GetBytes(value);
						answer.Write(BitConverter.GetBytes((ushort)(data == null ? 0xFFFF : data.Length)), 0, 2);
						if (data != null)
							answer.Write(data, 0, data.Length);
					}
				}
				answer.Write(Done(0x0010, result.Rows.Count), 0, 13);
			}
			catch (SqlError error)
			{
				answer.SetLength(0);
				Error(answer, error);
				answer.Write(Done(0x0002, 0), 0, 13);
			}
			return answer.ToArray();
		}

		private static byte[] Done(ushort status, long rows)
		{
			return Concat(new byte[] { 0xFD }, BitConverter.GetBytes(status), new byte[2], BitConverter.GetBytes(rows));
		}

		private static void Error(Stream answer, SqlError error)
		{
			byte[] text = Encoding.Unicode.GetBytes(error.Message);
			Token(answer, 0xAA, Concat(BitConverter.GetBytes(error.Number), new[] { (byte)1, error.Class },
				BitConverter.GetBytes((ushort)error.Message.Length), text, new byte[] { 0, 0 }, new byte[4]));
		}

		private static void EnvChange(Stream answer, byte type, string value, string old)
		{
			byte[] newValue = Encoding.Unicode.GetBytes(value), oldValue = Encoding.Unicode.GetBytes(old);
			Token(answer, 0xE3, Concat(new[] { type, (byte)value.Length }, newValue, new[] { (byte)old.Length }, oldValue));
		}

		/// <summary>A token with a two-byte length before its data.</summary>
		private static void Token(Stream answer, byte token, byte[] data)
		{
			answer.WriteByte(token);
			answer.Write(BitConverter.GetBytes((ushort)data.Length), 0, 2);
			answer.Write(data, 0, data.Length);
		}

		private static byte[] Concat(params byte[][] parts)
		{
			List<byte> all = new List<byte>();
			foreach (byte[] part in parts)
				all.AddRange(part);
			return all.ToArray();
		}
	}
}
