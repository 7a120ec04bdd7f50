// Example: one key search (address -> coordinates) and one coordinate search (coordinates -> address) through Mamt.
// MamtExample.exe [key] [latitude longitude]   (JGD, milliseconds of arc)
using System;
using System.IO;
using System.Text;
using System.Threading;
using Mamt;

namespace MamtExample
{
	/// <summary>
	/// Prints UTF-8 without a byte-order mark, so the Japanese addresses show with no stray leading
	/// character.
	/// </summary>
	static class Program
	{
		static int Main(string[] args)
		{
			Console.OutputEncoding = new UTF8Encoding(false);
			string key = args.Length > 0 ? args[0] : "東京都千代田区";
			// The coordinates come from the arguments only when three or more are given; with just
			// a key, the default Y and X are used.
			double y = args.Length > 2 ? double.Parse(args[1]) : 124929000, x = args.Length > 2 ? double.Parse(args[2]) : 487785000;
			// the dictionary path: the folder that holds the stand-in's table
			FindAddress find = new FindAddress(Path.GetDirectoryName(typeof(Program).Assembly.Location));
			// Both finish handlers set this one event and each WaitOne uses one signal, so the
			// coordinate search starts only after the key search has reported.
			AutoResetEvent done = new AutoResetEvent(false);
			find.FindAddressKeyFinish += (s, e) =>
			{
				// Abort true means the search stopped at the maximum count, so the list may be
				// incomplete.
				Console.WriteLine("key " + key + ": " + e.KeyResults.Address.Count + " found" + (e.KeyResults.Abort ? " (stopped at the maximum)" : ""));
				foreach (ResultKey r in e.KeyResults.Address)
				{
					Console.WriteLine("  {0}{1}{2}{3}{4} ({5}) Y={6} X={7}", r.Ken, r.Shi, r.Oaza, r.Koaza, r.Oyaban, r.ShiYomi + r.OazaYomi, r.Y, r.X);
				}
				done.Set();
			};
			find.FindAddressCoordFinish += (s, e) =>
			{
				foreach (ResultCoord r in e.CoordResults.Address)
				{
					Console.WriteLine("Y={0} X={1}: {2}{3}{4}{5} (code {6})", y, x, r.Ken, r.Shi, r.Oaza, r.Koaza, r.Code);
				}
				done.Set();
			};
			try
			{
				ParamKey pk = new ParamKey();
				pk.Key = key;
				pk.OutputCoord = MamtEnum.CoordTypeEnum.JGD;
				find.FindAddressKey(pk);
				// Blocks until the finish handler runs on the thread that raises the event; one
				// instance runs one search at a time.
				done.WaitOne();
				ParamCoord pc = new ParamCoord();
				pc.Y = y;
				pc.X = x;
				pc.InputCoord = MamtEnum.CoordTypeEnum.JGD;
				find.FindAddressCoord(pc);
				done.WaitOne();
			}
			catch (Mamt.FindException.FindAddressException ex)
			{
				// The licence check and the process start throw synchronously from the search
				// call; the exit code is then 1.
				Console.WriteLine(ex.Message);
				return 1;
			}
			return 0;
		}
	}
}
