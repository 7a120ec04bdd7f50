// Stand-in for the address tool Mamt.exe that the Mamt library (FindAddress) starts; the real tool cannot be had.
// Mamt.exe <dictionary path> <parameter file> <output file> <result file>
// It reads the parameter file (MParamFile: CProofEnv header, then the B-type parameter lines in Shift_JIS), answers
// from its own small table MamtTable.csv (in the folder the dictionary path names, or that file itself, or beside
// this exe when the path is empty) and writes the output file (Shift_JIS, comma-separated) and the result file
// (line 1: 1 = normal end, line 2: 1 = the key search stopped at the maximum count).
// Key search (1): the rows whose address (or reading, for a kana key) starts with the key.
// Coordinate search (4000): the nearest row.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using Mamt;
using Serial;

namespace MamtExe
{
	static class Program
	{
		const string TableName = "MamtTable.csv";
		// CoordFormatEnum 1..6 (ms, 1/100 s, s, m°, 1/100 °, °): units per degree
		static readonly double[] Units = { 0, 3600000, 360000, 3600, 1000, 100, 1 };
		static readonly Encoding Sjis = Encoding.GetEncoding(932);

		static int Main(string[] args)
		{
			bool ok = false, abort = false;
			try
			{
				string[] p = ReadParam(args[1]);
				List<string[]> table = ReadTable(args[0]);
				List<string> lines = new List<string>();
				if (p[0] == "1") { abort = FindKey(p, table, lines); }
				else if (p[0] == "4000") { FindCoord(p, table, lines); }
				else { throw new InvalidDataException("unknown search " + p[0]); }
				File.WriteAllLines(args[2], lines, Sjis);
				ok = true;
			}
			catch (Exception ex)
			{
				Console.Error.WriteLine("Mamt: " + ex.Message);
			}
			File.WriteAllLines(args[3], new[] { ok ? "1" : "0", abort ? "1" : "0" }, Sjis);
			return ok ? 0 : 1;
		}

		static string[] ReadParam(string path)
		{
			using (BinaryReader br = new BinaryReader(File.OpenRead(path)))
			{
				CProofEnv env = new CProofEnv();
				env.SerializeReader(br);
				if (env.Product != MParamFile.Product || env.Version != MParamFile.Version)
				{
					throw new InvalidDataException("not a parameter file");
				}
				return new StreamReader(br.BaseStream, Sjis).ReadToEnd().Replace("\r", "").Split('\n');
			}
		}

		static List<string[]> ReadTable(string smdPath)
		{
			string path = smdPath == "" ? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, TableName)
				: Directory.Exists(smdPath) ? Path.Combine(smdPath, TableName) : smdPath;
			return File.ReadAllLines(path, Encoding.UTF8).Where(l => l != "" && !l.StartsWith("#"))
				.Select(l => l.Split(',')).ToList();
		}

		// 1, mode, key, max count, key type, coord type, coord format, tyoume, number, yomi, option
		static bool FindKey(string[] p, List<string[]> table, List<string> lines)
		{
			int mode = int.Parse(p[1]), max = int.Parse(p[3]), keyType = int.Parse(p[4]);
			string key = Norm(p[2], keyType != 1);
			int keep = new[] { 3, 5, 7, 8, 9 }[mode]; // AddressKeyModeEnum: columns kept down to that level
			List<string> seen = new List<string>();
			foreach (string[] t in table)
			{
				string address = keyType == 1 ? t[0] + t[1] + t[3] + t[5] + t[7] + (t[8] == "" ? "" : "-" + t[8]) : t[2] + t[4] + t[6];
				if (key == "" || !Norm(address, keyType != 1).StartsWith(key)) { continue; }
				string[] r = t.Select((v, i) => i < 9 && i >= keep ? "" : v).ToArray();
				if (seen.Contains(string.Join(",", r, 0, 9))) { continue; }
				if (seen.Count == max) { return true; }
				seen.Add(string.Join(",", r, 0, 9));
				double lat = double.Parse(r[9]) / Units[1], lon = double.Parse(r[10]) / Units[1];
				if (p[5] == "1") { ToTky(ref lat, ref lon); }
				double unit = Units[int.Parse(p[6])];
				Output(r, p[7], p[9]);
				r[7] = Number(r[7], p[8]);
				r[8] = Number(r[8], p[8]);
				lines.Add(string.Join(",", r.Take(9)) + "," + (lat * unit).ToString("0.######") + "," + (lon * unit).ToString("0.######")
					+ "," + r[11] + ",0," + r[12]);
			}
			return false;
		}

		// 4000, Y, X, coord type, coord format, tyoume, number, yomi, option
		static void FindCoord(string[] p, List<string[]> table, List<string> lines)
		{
			double unit = Units[int.Parse(p[4])];
			double lat = double.Parse(p[1]) / unit, lon = double.Parse(p[2]) / unit;
			if (p[3] == "1") { ToJgd(ref lat, ref lon); }
			double c = Math.Cos(lat * Math.PI / 180);
			string[] r = table.OrderBy(t => Math.Pow(double.Parse(t[9]) / Units[1] - lat, 2)
				+ Math.Pow((double.Parse(t[10]) / Units[1] - lon) * c, 2)).First().ToArray();
			Output(r, p[5], p[7]);
			lines.Add(string.Join(",", r.Take(7)) + "," + r[11]);
		}

		// 丁目 (TyoumeFormatEnum.Off = 2: none) and readings (YomiFormatEnum 2, 3: katakana)
		static void Output(string[] r, string tyoume, string yomi)
		{
			if (tyoume == "2" && r[5].EndsWith("丁目")) { r[5] = r[6] = ""; }
			if (yomi != "1")
			{
				foreach (int i in new[] { 2, 4, 6 })
				{
					r[i] = new string(r[i].Select(ch => ch >= 'ぁ' && ch <= 'ゖ' ? (char)(ch + 0x60) : ch).ToArray());
				}
			}
		}

		// NumberFormatEnum.Zenkaku = 1: full-width digits
		static string Number(string s, string format)
		{
			return format == "1" ? new string(s.Select(ch => ch >= '0' && ch <= '9' ? (char)(ch + 0xFEE0) : ch).ToArray()) : s;
		}

		// width-folded; a kana key is compared in hiragana
		static string Norm(string s, bool kana)
		{
			s = s.Normalize(NormalizationForm.FormKC);
			return kana ? new string(s.Select(ch => ch >= 'ァ' && ch <= 'ヶ' ? (char)(ch - 0x60) : ch).ToArray()) : s;
		}

		// Tokyo datum <-> JGD (first-order approximation, degrees)
		static void ToJgd(ref double lat, ref double lon)
		{
			double a = lat, o = lon;
			lat = a - 0.00010695 * a + 0.000017464 * o + 0.0046017;
			lon = o - 0.000046038 * a - 0.000083043 * o + 0.010040;
		}

		static void ToTky(ref double lat, ref double lon)
		{
			double a = lat, o = lon;
			lat = a + 0.00010695 * a - 0.000017464 * o - 0.0046017;
			lon = o + 0.000046038 * a + 0.000083043 * o - 0.010040;
		}
	}
}
