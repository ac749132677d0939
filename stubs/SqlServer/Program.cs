// Stand-in for SQL Server, which can't be had here. Usage: mono SqlServer.exe PORT DATAFOLDER
// It listens on 127.0.0.1:PORT and serves the databases of DATAFOLDER (see Database.cs).
using System;
using System.Threading;

namespace SqlServerStandIn
{
	public static class Program
	{
		public static void Main(string[] args)
		{
			if (args.Length != 2)
			{
				Console.Error.WriteLine("usage: SqlServer.exe PORT DATAFOLDER");
				Environment.Exit(2);
			}
			TdsServer server = new TdsServer(int.Parse(args[0]), args[1]);
			server.Start();
			Console.WriteLine("SQL Server stand-in on 127.0.0.1," + server.Port + " serving " + args[1]);
			Thread.Sleep(Timeout.Infinite);
		}
	}
}
