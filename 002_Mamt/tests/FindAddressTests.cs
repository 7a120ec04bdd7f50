/*
 * Runs FindAddress end to end: each test starts a search, blocks on its finish event, then checks
 * the parsed results. Other tests check cancelling, licence refusal, and the reading of
 * hand-written result files. NewFind routes both finish events into one shared slot and counter,
 * and Wait returns whatever was stored last. Each search must therefore be awaited before the next
 * one starts. The last two tests call the result readers directly, without starting a process.
 */
using System;
using System.IO;
using System.Text;
using System.Threading;
using Mamt;
using Mamt.FindException;
using Microsoft.Win32;
using Serial;
using Xunit;

// One class: the tests share the current directory and the trial entry in the registry, so they run one at a time.
public class FindAddressTests
{
	static readonly string Dir = Path.GetDirectoryName(new Uri(typeof(FindAddress).Assembly.CodeBase).LocalPath);
	readonly AutoResetEvent done = new AutoResetEvent(false);
	/// <summary>
	/// The payload of the latest finish event; it is null after a cancel.
	/// </summary>
	object result;
	/// <summary>
	/// Counts every finish event in the test; it proves that a cancel raises exactly one.
	/// </summary>
	int finished;

	FindAddress NewFind()
	{
		FindAddress f = new FindAddress(Dir);
		f.FindAddressKeyFinish += (s, e) => { result = e.KeyResults; Interlocked.Increment(ref finished); done.Set(); };
		f.FindAddressCoordFinish += (s, e) => { result = e.CoordResults; Interlocked.Increment(ref finished); done.Set(); };
		return f;
	}

	T Wait<T>()
	{
		// The 30-second bound makes a lost event fail the test rather than hang it.
		Assert.True(done.WaitOne(30000), "no finish event");
		return (T)result;
	}

	[Fact]
	public void KeySearchReturnsTheAddressesStartingWithTheKeyAndNoneForABadKey()
	{
		FindAddress f = NewFind();
		f.FindAddressKey(new ParamKey { Key = "東京都千代田区", OutputCoord = MamtEnum.CoordTypeEnum.JGD });
		ResultsKey r = Wait<ResultsKey>();
		Assert.Equal(2, r.Address.Count);
		ResultKey k = (ResultKey)r.Address[0];
		Assert.Equal(new[] { "東京都", "千代田区", "丸の内", "一丁目" }, new[] { k.Ken, k.Shi, k.Oaza, k.Koaza });
		Assert.Equal(new[] { 128452450.0, 503161650.0 }, new[] { k.Y, k.X });
		// A second search on the same instance: a key that matches nothing gives an empty list,
		// not null.
		f.FindAddressKey(new ParamKey { Key = "存在しない町" });
		Assert.Empty(Wait<ResultsKey>().Address);
	}

	[Fact]
	public void CoordSearchReturnsTheNearestAddress()
	{
		NewFind().FindAddressCoord(new ParamCoord { Y = 124929000, X = 487785000, InputCoord = MamtEnum.CoordTypeEnum.JGD });
		ResultCoord c = (ResultCoord)Assert.Single(Wait<ResultsCoord>().Address);
		Assert.Equal(new[] { "大阪府", "大阪市北区", "梅田", "2712700" }, new[] { c.Ken, c.Shi, c.Oaza, c.Code });
	}

	[Fact]
	public void CancelFinishesOnceWithNoResult()
	{
		FindAddress f = NewFind();
		f.FindAddressKey(new ParamKey { Key = "東京都" });
		// Cancelling right after the start detaches the Exited handler, yet the finish event still
		// arrives once, with a null result.
		f.FindAddressKeyCancel();
		Assert.Null(Wait<ResultsKey>());
		// Gives a late process exit time to raise a second event; finished staying at 1 shows that
		// it does not.
		Thread.Sleep(2000);
		Assert.Equal(1, finished);
		f.FindAddressKeyCancel(); // again, with nothing running
		Assert.Null(Wait<ResultsKey>());
		// A cancel with nothing running still raises the finish event.
		Assert.Equal(2, finished);
	}

	[Fact]
	public void LicenceCodeAndExpiredTrialAreRefused()
	{
		string cwd = Environment.CurrentDirectory, tmp = Path.Combine(Path.GetTempPath(), "mamt-lic-test");
		Directory.CreateDirectory(tmp);
		// A licence code in Mpg.lic in the current directory makes certification refuse, so the
		// search call throws.
		File.WriteAllText(Path.Combine(tmp, "Mpg.lic"), "; code\nABCDE-FGHIJ-KLMNO-PQRST-UVWXY\n");
		try
		{
			Environment.CurrentDirectory = tmp;
			Assert.Throws<FindAddressException>(() => NewFind().FindAddressKey(new ParamKey { Key = "東京都" }));
		}
		finally
		{
			Environment.CurrentDirectory = cwd;
			Directory.Delete(tmp, true);
		}
		// With the file gone, certification passes again.
		Assert.True(new RegMapple().CertifyOnly());
		using (RegistryKey key = Registry.CurrentUser.CreateSubKey(@"SOFTWARE\Gardezo\Product Keys\Mapple G-SDK Ver.1"))
		{
			object first = key.GetValue("param01");
			try
			{
				// A trial start 60 days back is still accepted with option 0, while 61 days back
				// is refused; the original value is restored afterwards.
				key.SetValue("param01", Cripter.EncryptString(DateTime.Today.AddDays(-60).ToString("yyyy/MM/dd"), "changeme"));
				RegMapple reg = new RegMapple();
				Assert.True(reg.CertifyOnly() && reg.IsTrial() && reg.GetOption() == 0);
				key.SetValue("param01", Cripter.EncryptString(DateTime.Today.AddDays(-61).ToString("yyyy/MM/dd"), "changeme"));
				Assert.Throws<FindAddressException>(() => NewFind().FindAddressCoord(new ParamCoord()));
			}
			finally
			{
				key.SetValue("param01", first);
			}
		}
	}

	[Theory]
	[InlineData("1\n1\n", true, 1, true)]   // normal end, abort flag set
	[InlineData("0\n0\n", true, 0, false)]  // count flag 0: the output is not read
	[InlineData(null, true, 0, false)]      // no result file
	[InlineData("1\n0\n", false, 0, false)] // no output file
	public void KeyResultFilesAreReadByTheFlagsAndDeleted(string resultText, bool output, int count, bool abort)
	{
		FindAddress f = new FindAddress(Dir);
		Encoding sjis = Encoding.GetEncoding(932);
		// Removes stale files so each row sees only the files it writes.
		File.Delete(f.m_resultFile);
		File.Delete(f.m_outputFile);
		if (resultText != null) { File.WriteAllText(f.m_resultFile, resultText, sjis); }
		if (output) { File.WriteAllText(f.m_outputFile, "東京都,港区,みなとく,芝公園,しばこうえん,四丁目,よんちょうめ,２,,1,2,1310300,0,105-0011\n", sjis); }
		ResultsKey r = f._ReadResultData_Key();
		Assert.Equal(count, r.Address.Count);
		Assert.Equal(abort, r.Abort);
		// The reader deletes all three work files in every case.
		Assert.False(File.Exists(f.m_inputFile) || File.Exists(f.m_outputFile) || File.Exists(f.m_resultFile));
	}

	[Fact]
	public void UnreadableResultFileThrows()
	{
		FindAddress f = new FindAddress(Dir);
		// "done" is not a flag the reader can parse, so it throws FindAddressException.
		File.WriteAllText(f.m_resultFile, "done\n");
		Assert.Throws<FindAddressException>(() => f._ReadResultData_Coord());
	}
}
