/*
 * Turns the output files of an external search process into typed results and reports them through
 * finish events, for five kinds: list, key, post, analy and coord. For each kind, an Exited
 * handler calls a reader. The reader takes the flags from the status file m_resultFile and, when
 * the success flag is 1, parses the CSV in m_outputFile as Shift-JIS (code page 932). It then
 * deletes all three temp files, and the handler raises that kind's event. Each cancel method kills
 * and disposes m_proc and raises the same event with null results. All kinds share m_proc and the
 * three temp paths, so two operations in flight on one instance would read and delete each other's
 * files.
 */
using System;
using System.Collections;
using System.Text;
using System.IO;
using System.Diagnostics;

namespace Mamt
{
	public abstract class MamtBase
	{
		internal string m_mamtExeName = "Mamt.exe";
		internal string m_smdPath;
		/// <summary>
		/// These literal defaults do not survive construction: the constructor replaces all three
		/// with fresh temp paths.
		/// </summary>
		internal string m_outputFile = "result.obj";
		internal string m_inputFile = "input.obj";
		internal string m_resultFile = "result.obj";
		/// <summary>
		/// Child process for the current operation; the cancel methods kill and dispose it and
		/// leave the field null, while the exit handlers leave it as is.
		/// </summary>
		internal Process m_proc;
		internal uint m_option;
		/// <summary>
		/// Path.GetTempFileName creates an empty file at each path, so the readers' File.Exists
		/// checks pass even before the process writes anything; an empty status file then reads as
		/// both flags 0.
		/// </summary>
		internal MamtBase(string smdPath, uint option)
		{
			m_smdPath = smdPath;
			m_outputFile = Path.GetTempFileName();
			m_inputFile = Path.GetTempFileName();
			m_resultFile = Path.GetTempFileName();
			m_option = option;
		}
		#region メッセージイベント

		/// <summary>
		/// Every finish event is raised both after a normal exit and after a cancel; handlers tell
		/// them apart by the results payload, which is null only for a cancel.
		/// </summary>
		public event FindAddressListFinishEventHandler FindAddressListFinish;

		/// <summary>
		/// Virtual so a subclass can intercept the raise; with no subscribers the null check makes
		/// it a no-op, as in the four raisers below.
		/// </summary>
		internal virtual void OnFindAddressListFinish(Args.FindAddressListFinishEventArgs e)
		{
			if (FindAddressListFinish != null)
			{
				FindAddressListFinish(this, e);
			}
		}

		public event FindAddressKeyFinishEventHandler FindAddressKeyFinish;

		internal virtual void OnFindAddressKeyFinish(Args.FindAddressKeyFinishEventArgs e)
		{
			if (FindAddressKeyFinish != null)
			{
				FindAddressKeyFinish(this, e);
			}
		}
		public event FindAddressPostFinishEventHandler FindAddressPostFinish;

		internal virtual void OnFindAddressPostFinish(Args.FindAddressPostFinishEventArgs e)
		{
			if (FindAddressPostFinish != null)
			{
				FindAddressPostFinish(this, e);
			}
		}

		public event FindAddressAnalyFinishEventHandler FindAddressAnalyFinish;

		internal virtual void OnFindAddressAnalyFinish(Args.FindAddressAnalyFinishEventArgs e)
		{
			if (FindAddressAnalyFinish != null)
			{
				FindAddressAnalyFinish(this, e);
			}
		}

		public event FindAddressCoordFinishEventHandler FindAddressCoordFinish;

		internal virtual void OnFindAddressCoordFinish(Args.FindAddressCoordFinishEventArgs e)
		{
			if (FindAddressCoordFinish != null)
			{
				FindAddressCoordFinish(this, e);
			}
		}
		#endregion

		#region list
		/// <summary>
		/// Leaves m_proc null whether or not a process was held, so a second call does nothing
		/// further.
		/// </summary>
		internal void _DisposeProcess()
		{
			if (m_proc != null)
			{
				m_proc.Dispose();
			}
			m_proc = null;
		}
		/// <summary>
		/// Shaped to match Process.Exited, so reading runs on whichever thread raises that event; a
		/// FindAddressException from the reader propagates out of this handler and no finish event
		/// is raised. The null first argument becomes the DoWorkEventArgs Argument.
		/// </summary>
		internal  void _Process_Exited_List(object sender, EventArgs e)
		{
			ResultsList ret = this._ReadResultData_List();
			// DoWorkEventArgs のインスタンスを生成します
			Mamt.Args.FindAddressListFinishEventArgs ev = new Mamt.Args.FindAddressListFinishEventArgs(null, ret);
			OnFindAddressListFinish(ev);
		}

		// List処理結果ファイルを読み込んで、結果を返します
		internal ResultsList _ReadResultData_List()
		{
			ResultsList results = new ResultsList();
			//結果ファイルは存在しているか
			if (File.Exists(m_resultFile) == true)
			{
				// Both flags default to 0, so a status file with fewer than two lines counts as
				// neither successful nor aborted.
				int successFlag = 0;
				int abortFlag = 0;
				try
				{
					using (System.IO.StreamReader r = new System.IO.StreamReader(m_resultFile, Encoding.GetEncoding(932)))
					{
						string str;
						int count = 0;
						while ((str = r.ReadLine()) != null)
						{
							count++;
							switch (count)
							{
								case 1:
									// A blank or non-numeric line makes Convert.ToInt32 throw,
									// which the catch below turns into FindAddressException.
									successFlag = System.Convert.ToInt32(str);
									break;
								case 2:
									abortFlag = System.Convert.ToInt32(str);
									break;
								default:
									break;
							}
							// Reading stops after the third line, and only the first two are
							// interpreted.
							if (3 <= count) { break; }
						}
						//成否フラグ
						results.Abort = (abortFlag == 1);
					}
				}
				catch (Exception ex)
				{
					// The inner exception is dropped. Because this throw leaves the method, the
					// temp-file deletions at the end are not reached and the files stay on disk.
					throw new Mamt.FindException.FindAddressException("処理結果の読み込みができません。");
				}
				//正常終了の場合
				if (successFlag == 1)
				{
					try
					{
						// With no output file, Address keeps whatever value a new ResultsList
						// holds.
						if (File.Exists(m_outputFile) == true)
						{
							// Shift-JISで読み込みます。 
							using (StreamReader sr = new StreamReader(m_outputFile, Encoding.GetEncoding(932)))
							{
								string str;
								ArrayList al = new ArrayList();
								while ((str = sr.ReadLine()) != null)
								{

									// 文字列をコンマ区切りにしてリストにいれます
									string[] strAryCsv = str.Split(',');

									// Each line needs at least seven comma fields, from Name to
									// ChildFlag; a shorter line throws IndexOutOfRangeException,
									// reported as FindAddressException. Split does no quote
									// handling, so a comma inside a field shifts every later
									// column, and columns past the last used one are ignored.
									ResultList r = new ResultList();
									r.Name = strAryCsv[0];
									r.Yomi = strAryCsv[1];
									// Y comes before X in the file: for the line
									// "A,a,35.5,139.7,C1,1,0", Y is 35.5 and X is 139.7. Both are
									// parsed with the current culture's number format.
									r.Y = System.Convert.ToDouble(strAryCsv[2]);
									r.X = System.Convert.ToDouble(strAryCsv[3]);
									r.Code = strAryCsv[4];
									// Casting an int to an enum does not check that the value is
									// defined, so unknown codes pass through as raw numbers.
									r.ZyoutaiFlag = (MamtEnum.ZyoutaiFlagEnum)System.Convert.ToInt32(strAryCsv[5]);
									// Any non-zero value, not only 1, gives true.
									r.ChildFlag = ((System.Convert.ToInt32(strAryCsv[6]) == 0) ? false : true);
									
									//配列リストに追加する
									al.Add(r);
								}
								// Set only after the whole file parses, so a bad line leaves
								// Address unset; an empty output file gives an empty ArrayList.
								results.Address = al;
							}
						}
					}
					catch (Exception ex)
					{
						throw new FindException.FindAddressException("検索結果の読み込みができません。");
					}
				}
			}

			//引数ファイルの削除処理
			try
			{
				// Cleanup runs on every path that did not throw, including a missing status file.
				// Each delete has its own try, so one failure does not stop the others, and
				// failures are ignored. A later read on this instance finds no status file and
				// returns a fresh result object.
				if (File.Exists(m_inputFile) == true)
				{
					File.Delete(m_inputFile);
				}
			}
			catch (Exception ex)
			{ }
			//結果ファイルの削除処理
			try
			{
				if (File.Exists(m_outputFile) == true)
				{
					File.Delete(m_outputFile);
				}
			}
			catch (Exception ex)
			{ }
			//引数エラーファイルの削除
			try
			{
				if (File.Exists(m_resultFile) == true)
				{
					File.Delete(m_resultFile);
				}
			}
			catch (Exception ex)
			{ }
			return results;
		}
		/// <summary>
		/// Kill throws if the process has already exited or was never started, so its exceptions
		/// are swallowed and disposal still happens; no temp files are deleted here.
		/// </summary>
		internal void _ProcessCancel_List()
		{
			//中止
			if (m_proc != null)
			{
				try
				{
					m_proc.Kill();
				}
				catch (Exception ex)
				{ }
			}
			_DisposeProcess();
			ResultsList ret = null;
			Mamt.Args.FindAddressListFinishEventArgs ev = new Mamt.Args.FindAddressListFinishEventArgs(null, ret);
			OnFindAddressListFinish(ev);
		}
		#endregion
		#region key
		/// <summary>
		/// Same flow as the list handler, but it raises FindAddressKeyFinish with a ResultsKey.
		/// </summary>
		internal void _Process_Exited_Key(object sender, EventArgs e)
		{
			ResultsKey ret = this._ReadResultData_Key();
			// DoWorkEventArgs のインスタンスを生成します
			Mamt.Args.FindAddressKeyFinishEventArgs ev = new Mamt.Args.FindAddressKeyFinishEventArgs(null, ret);
			OnFindAddressKeyFinish(ev);
		}

		// Key処理結果ファイルを読み込んで、結果を返します
		internal ResultsKey _ReadResultData_Key()
		{
			// Status handling matches the list reader, including Abort taken from the second flag.
			ResultsKey results = new ResultsKey();
			//結果ファイルは存在しているか
			if (File.Exists(m_resultFile) == true)
			{
				int successFlag = 0;
				int abortFlag = 0;
				try
				{
					using (System.IO.StreamReader r = new System.IO.StreamReader(m_resultFile, Encoding.GetEncoding(932)))
					{
						string str;
						int count = 0;
						while ((str = r.ReadLine()) != null)
						{
							count++;
							switch (count)
							{
								case 1:
									successFlag = System.Convert.ToInt32(str);
									break;
								case 2:
									abortFlag = System.Convert.ToInt32(str);
									break;
								default:
									break;
							}
							if (3 <= count) { break; }
						}
						//成否フラグ
						results.Abort = (abortFlag == 1);
					}
				}
				catch (Exception ex)
				{
					throw new Mamt.FindException.FindAddressException("処理結果の読み込みができません。");
				}
				//正常終了の場合
				if (successFlag == 1)
				{
					try
					{
						if (File.Exists(m_outputFile) == true)
						{
							// Shift-JISで読み込みます。 
							using (StreamReader sr = new StreamReader(m_outputFile, Encoding.GetEncoding(932)))
							{
								string str;
								ArrayList al = new ArrayList();
								while ((str = sr.ReadLine()) != null)
								{

									// 文字列をコンマ区切りにしてリストにいれます
									string[] strAryCsv = str.Split(',');

									// Key lines need fourteen fields, indices 0 to 13: Y and X sit
									// at 9 and 10, Code at 11, ZyoutaiFlag at 12 and ZipCode at
									// 13.
									ResultKey r = new ResultKey();
									r.Ken = strAryCsv[0];
									r.Shi = strAryCsv[1];
									r.ShiYomi = strAryCsv[2];
									r.Oaza = strAryCsv[3];
									r.OazaYomi = strAryCsv[4];
									r.Koaza = strAryCsv[5];
									r.KoazaYomi = strAryCsv[6];
									r.Oyaban = strAryCsv[7];
									r.Koban = strAryCsv[8];
									r.Y = System.Convert.ToDouble(strAryCsv[9]);
									r.X = System.Convert.ToDouble(strAryCsv[10]);
									r.Code = strAryCsv[11];
									r.ZyoutaiFlag = (MamtEnum.ZyoutaiFlagEnum)System.Convert.ToInt32(strAryCsv[12]);
									r.ZipCode = strAryCsv[13];

									//配列リストに追加する
									al.Add(r);
								}
								results.Address = al;
							}
						}
					}
					catch (Exception ex)
					{
						throw new FindException.FindAddressException("検索結果の読み込みができません。");
					}
				}
			}

			//引数ファイルの削除処理
			try
			{
				// Same three deletions as the list reader, on the same shared paths.
				if (File.Exists(m_inputFile) == true)
				{
					File.Delete(m_inputFile);
				}
			}
			catch (Exception ex)
			{ }
			//結果ファイルの削除処理
			try
			{
				if (File.Exists(m_outputFile) == true)
				{
					File.Delete(m_outputFile);
				}
			}
			catch (Exception ex)
			{ }
			//引数エラーファイルの削除
			try
			{
				if (File.Exists(m_resultFile) == true)
				{
					File.Delete(m_resultFile);
				}
			}
			catch (Exception ex)
			{ }
			return results;
		}
		/// <summary>
		/// Same as the list cancel, but it raises FindAddressKeyFinish with a null ResultsKey.
		/// </summary>
		internal void _ProcessCancel_Key()
		{
			//中止
			if (m_proc != null)
			{
				try
				{
					m_proc.Kill();
				}
				catch (Exception ex)
				{ }
			}
			_DisposeProcess();
			ResultsKey ret = null;
			Mamt.Args.FindAddressKeyFinishEventArgs ev = new Mamt.Args.FindAddressKeyFinishEventArgs(null, ret);
			OnFindAddressKeyFinish(ev);
		}
		#endregion

		#region post
		internal void _Process_Exited_Post(object sender, EventArgs e)
		{
			ResultsPost ret = this._ReadResultData_Post();
			// DoWorkEventArgs のインスタンスを生成します
			Mamt.Args.FindAddressPostFinishEventArgs ev = new Mamt.Args.FindAddressPostFinishEventArgs(null, ret);
			OnFindAddressPostFinish(ev);
		}

		// Post処理結果ファイルを読み込んで、結果を返します
		internal ResultsPost _ReadResultData_Post()
		{
			// Post reads keep only the success flag, so no abort value is set on ResultsPost here.
			ResultsPost results = new ResultsPost();
			//結果ファイルは存在しているか
			if (File.Exists(m_resultFile) == true)
			{
				int successFlag = 0;
				try
				{
					using (System.IO.StreamReader r = new System.IO.StreamReader(m_resultFile, Encoding.GetEncoding(932)))
					{
						string str;
						int count = 0;
						while ((str = r.ReadLine()) != null)
						{
							count++;
							switch (count)
							{
								case 1:
									successFlag = System.Convert.ToInt32(str);
									break;
								case 2:
									System.Convert.ToInt32(str);
									break;
								default:
									break;
							}
							if (3 <= count) { break; }
						}
					}
				}
				catch (Exception ex)
				{
					throw new Mamt.FindException.FindAddressException("処理結果の読み込みができません。");
				}
				//正常終了の場合
				if (successFlag == 1)
				{
					try
					{
						if (File.Exists(m_outputFile) == true)
						{
							// Shift-JISで読み込みます。 
							using (StreamReader sr = new StreamReader(m_outputFile, Encoding.GetEncoding(932)))
							{
								string str;
								ArrayList al = new ArrayList();
								while ((str = sr.ReadLine()) != null)
								{

									// 文字列をコンマ区切りにしてリストにいれます
									string[] strAryCsv = str.Split(',');

									// Post lines need ten fields; here Code is column 7 and comes
									// before Y (8) and X (9), the reverse of the key layout.
									ResultPost r = new ResultPost();
									r.Ken = strAryCsv[0];
									r.Shi = strAryCsv[1];
									r.ShiYomi = strAryCsv[2];
									r.Oaza = strAryCsv[3];
									r.OazaYomi = strAryCsv[4];
									r.Koaza = strAryCsv[5];
									r.KoazaYomi = strAryCsv[6];
									r.Code = strAryCsv[7];
									r.Y = System.Convert.ToDouble(strAryCsv[8]);
									r.X = System.Convert.ToDouble(strAryCsv[9]);

									//配列リストに追加する
									al.Add(r);
								}
								results.Address = al;
							}
						}
					}
					catch (Exception ex)
					{
						throw new FindException.FindAddressException("検索結果の読み込みができません。");
					}
				}
			}

			//引数ファイルの削除処理
			try
			{
				if (File.Exists(m_inputFile) == true)
				{
					File.Delete(m_inputFile);
				}
			}
			catch (Exception ex)
			{ }
			//結果ファイルの削除処理
			try
			{
				if (File.Exists(m_outputFile) == true)
				{
					File.Delete(m_outputFile);
				}
			}
			catch (Exception ex)
			{ }
			//引数エラーファイルの削除
			try
			{
				if (File.Exists(m_resultFile) == true)
				{
					File.Delete(m_resultFile);
				}
			}
			catch (Exception ex)
			{ }
			return results;
		}
		/// <summary>
		/// Kills, disposes and raises FindAddressPostFinish with null, like the other cancel
		/// methods.
		/// </summary>
		internal void _ProcessCancel_Post()
		{
			//中止
			if (m_proc != null)
			{
				try
				{
					m_proc.Kill();
				}
				catch (Exception ex)
				{ }
			}
			_DisposeProcess();
			ResultsPost ret = null;
			Mamt.Args.FindAddressPostFinishEventArgs ev = new Mamt.Args.FindAddressPostFinishEventArgs(null, ret);
			OnFindAddressPostFinish(ev);
		}
		#endregion

		#region analy
		/// <summary>
		/// Same flow, raising FindAddressAnalyFinish.
		/// </summary>
		internal void _Process_Exited_Analy(object sender, EventArgs e)
		{
			ResultsAnaly ret = this._ReadResultData_Analy();
			// DoWorkEventArgs のインスタンスを生成します
			Mamt.Args.FindAddressAnalyFinishEventArgs ev = new Mamt.Args.FindAddressAnalyFinishEventArgs(null, ret);
			OnFindAddressAnalyFinish(ev);
		}

		// Analy処理結果ファイルを読み込んで、結果を返します
		internal ResultsAnaly _ReadResultData_Analy()
		{
			// As in the post reader, only the success flag is kept.
			ResultsAnaly results = new ResultsAnaly();
			//結果ファイルは存在しているか
			if (File.Exists(m_resultFile) == true)
			{
				int successFlag = 0;
				try
				{
					using (System.IO.StreamReader r = new System.IO.StreamReader(m_resultFile, Encoding.GetEncoding(932)))
					{
						string str;
						int count = 0;
						while ((str = r.ReadLine()) != null)
						{
							count++;
							switch (count)
							{
								case 1:
									successFlag = System.Convert.ToInt32(str);
									break;
								case 2:
									System.Convert.ToInt32(str);
									break;
								default:
									break;
							}
							if (3 <= count) { break; }
						}
					}
				}
				catch (Exception ex)
				{
					throw new Mamt.FindException.FindAddressException("処理結果の読み込みができません。");
				}
				//正常終了の場合
				if (successFlag == 1)
				{
					try
					{
						if (File.Exists(m_outputFile) == true)
						{
							// Shift-JISで読み込みます。 
							using (StreamReader sr = new StreamReader(m_outputFile, Encoding.GetEncoding(932)))
							{
								string str;
								ArrayList al = new ArrayList();
								while ((str = sr.ReadLine()) != null)
								{

									// 文字列をコンマ区切りにしてリストにいれます
									string[] strAryCsv = str.Split(',');

									// Analy lines need seventeen fields: the first thirteen follow
									// the key layout up to ZyoutaiFlag, then LinkLevel at 13,
									// RemFlag at 14, Rem at 15 and ZipCode at 16.
									ResultAnaly r = new ResultAnaly();
									r.Ken = strAryCsv[0];
									r.Shi = strAryCsv[1];
									r.ShiYomi = strAryCsv[2];
									r.Oaza = strAryCsv[3];
									r.OazaYomi = strAryCsv[4];
									r.Koaza = strAryCsv[5];
									r.KoazaYomi = strAryCsv[6];
									r.Oyaban = strAryCsv[7];
									r.Koban = strAryCsv[8];
									r.Y = System.Convert.ToDouble(strAryCsv[9]);
									r.X = System.Convert.ToDouble(strAryCsv[10]);
									r.Code = strAryCsv[11];
									r.ZyoutaiFlag = (MamtEnum.ZyoutaiFlagEnum)System.Convert.ToInt32(strAryCsv[12]);
									// LinkLevel and RemFlag use the same unchecked enum casts as
									// ZyoutaiFlag.
									r.LinkLevel = (MamtEnum.LinkLevelEnum)System.Convert.ToInt32(strAryCsv[13]);
									r.RemFlag = (MamtEnum.RemFlagEnum)System.Convert.ToInt32(strAryCsv[14]);
									r.Rem = strAryCsv[15];
									r.ZipCode = strAryCsv[16];

									//配列リストに追加する
									al.Add(r);
								}
								results.Address = al;
							}
						}
					}
					catch (Exception ex)
					{
						throw new FindException.FindAddressException("検索結果の読み込みができません。");
					}
				}
			}

			//引数ファイルの削除処理
			try
			{
				if (File.Exists(m_inputFile) == true)
				{
					File.Delete(m_inputFile);
				}
			}
			catch (Exception ex)
			{ }
			//結果ファイルの削除処理
			try
			{
				if (File.Exists(m_outputFile) == true)
				{
					File.Delete(m_outputFile);
				}
			}
			catch (Exception ex)
			{ }
			//引数エラーファイルの削除
			try
			{
				if (File.Exists(m_resultFile) == true)
				{
					File.Delete(m_resultFile);
				}
			}
			catch (Exception ex)
			{ }
			return results;
		}
		/// <summary>
		/// Raises FindAddressAnalyFinish with null after killing and disposing the process.
		/// </summary>
		internal void _ProcessCancel_Analy()
		{
			//中止
			if (m_proc != null)
			{
				try
				{
					m_proc.Kill();
				}
				catch (Exception ex)
				{ }
			}
			_DisposeProcess();
			ResultsAnaly ret = null;
			Mamt.Args.FindAddressAnalyFinishEventArgs ev = new Mamt.Args.FindAddressAnalyFinishEventArgs(null, ret);
			OnFindAddressAnalyFinish(ev);
		}
		#endregion

		#region coord
		/// <summary>
		/// Same flow, raising FindAddressCoordFinish.
		/// </summary>
		internal void _Process_Exited_Coord(object sender, EventArgs e)
		{
			ResultsCoord ret = this._ReadResultData_Coord();
			// DoWorkEventArgs のインスタンスを生成します
			Mamt.Args.FindAddressCoordFinishEventArgs ev = new Mamt.Args.FindAddressCoordFinishEventArgs(null, ret);
			OnFindAddressCoordFinish(ev);
		}

		// Coord処理結果ファイルを読み込んで、結果を返します
		internal ResultsCoord _ReadResultData_Coord()
		{
			// Only the success flag is kept.
			ResultsCoord results = new ResultsCoord();
			//結果ファイルは存在しているか
			if (File.Exists(m_resultFile) == true)
			{
				int successFlag = 0;
				try
				{
					using (System.IO.StreamReader r = new System.IO.StreamReader(m_resultFile, Encoding.GetEncoding(932)))
					{
						string str;
						int count = 0;
						while ((str = r.ReadLine()) != null)
						{
							count++;
							switch (count)
							{
								case 1:
									successFlag = System.Convert.ToInt32(str);
									break;
								case 2:
									System.Convert.ToInt32(str);
									break;
								default:
									break;
							}
							if (3 <= count) { break; }
						}
					}
				}
				catch (Exception ex)
				{
					throw new Mamt.FindException.FindAddressException("処理結果の読み込みができません。");
				}
				//正常終了の場合
				if (successFlag == 1)
				{
					try
					{
						if (File.Exists(m_outputFile) == true)
						{
							// Shift-JISで読み込みます。 
							using (StreamReader sr = new StreamReader(m_outputFile, Encoding.GetEncoding(932)))
							{
								string str;
								ArrayList al = new ArrayList();
								while ((str = sr.ReadLine()) != null)
								{

									// 文字列をコンマ区切りにしてリストにいれます
									string[] strAryCsv = str.Split(',');

									// Coord lines need eight fields, Ken through Code; unlike the
									// other kinds, no Y or X values are parsed from this output.
									ResultCoord r = new ResultCoord();
									r.Ken = strAryCsv[0];
									r.Shi = strAryCsv[1];
									r.ShiYomi = strAryCsv[2];
									r.Oaza = strAryCsv[3];
									r.OazaYomi = strAryCsv[4];
									r.Koaza = strAryCsv[5];
									r.KoazaYomi = strAryCsv[6];
									r.Code = strAryCsv[7];

									//配列リストに追加する
									al.Add(r);
								}
								results.Address = al;
							}
						}
					}
					catch (Exception ex)
					{
						throw new FindException.FindAddressException("検索結果の読み込みができません。");
					}
				}
			}

			//引数ファイルの削除処理
			try
			{
				if (File.Exists(m_inputFile) == true)
				{
					File.Delete(m_inputFile);
				}
			}
			catch (Exception ex)
			{ }
			//結果ファイルの削除処理
			try
			{
				if (File.Exists(m_outputFile) == true)
				{
					File.Delete(m_outputFile);
				}
			}
			catch (Exception ex)
			{ }
			//引数エラーファイルの削除
			try
			{
				if (File.Exists(m_resultFile) == true)
				{
					File.Delete(m_resultFile);
				}
			}
			catch (Exception ex)
			{ }
			return results;
		}

		/// <summary>
		/// Raises FindAddressCoordFinish with null after killing and disposing the process.
		/// </summary>
		internal void _ProcessCancel_Coord()
		{
			//中止
			if (m_proc != null)
			{
				try
				{
					m_proc.Kill();
				}
				catch (Exception ex)
				{ }
			}
			_DisposeProcess();
			ResultsCoord ret = null;
			Mamt.Args.FindAddressCoordFinishEventArgs ev = new Mamt.Args.FindAddressCoordFinishEventArgs(null, ret);
			OnFindAddressCoordFinish(ev);
		}
		#endregion

		#region delegate
		/// <summary>
		/// These delegates are nested in MamtBase, so outside code names them through the class,
		/// for example MamtBase.FindAddressKeyFinishEventHandler.
		/// </summary>
		public delegate void FindAddressListFinishEventHandler(object sender, Args.FindAddressListFinishEventArgs e);
		public delegate void FindAddressKeyFinishEventHandler(object sender, Args.FindAddressKeyFinishEventArgs e);
		public delegate void FindAddressPostFinishEventHandler(object sender, Args.FindAddressPostFinishEventArgs e);
		public delegate void FindAddressAnalyFinishEventHandler(object sender, Args.FindAddressAnalyFinishEventArgs e);
		public delegate void FindAddressCoordFinishEventHandler(object sender, Args.FindAddressCoordFinishEventArgs e);
		#endregion
	}
}
