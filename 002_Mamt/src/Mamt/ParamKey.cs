/*
 * Holds an address-text search request and writes it out as a parameter file. The request covers
 * the key string, the result limit, the match depth, the key's script and the output options.
 * Write follows the same sequence as the coordinate parameters: one value per line into a code
 * page 932 temp file, then MParamFile.EncodeFile to produce filePath, then best-effort removal of
 * the temp file. The trailing comments on the fields name the single-letter switches each value
 * corresponds to, but the file itself carries only bare values in a fixed order.
 */
using System;
using System.IO;
using System.Text;

namespace Mamt
{
	/// <summary>
	/// 住所値パラメーター
	/// </summary>
	public class ParamKey
	{
		//ユーザコマンド
		private string m_Key = ""; //-k : 検索キー
		/// <summary>
		/// The default limit is 100. It is written unchanged, with no check, so zero or negative
		/// values reach the file as given.
		/// </summary>
		private int m_maxCount = 100;//-n : 検索件数
		/// <summary>
		/// The default depth is Oyaban, which is written as 3.
		/// </summary>
		private MamtEnum.AddressKeyModeEnum m_mode = MamtEnum.AddressKeyModeEnum.Oyaban;//-m : モード
		private MamtEnum.KeyTypeEnum m_keyType = MamtEnum.KeyTypeEnum.Kanji;//-p : 住所値キータイプ

		/// <summary>
		/// The datum and coordinate format chosen here apply to the coordinates the search returns.
		/// They are written as their integer values, for example TKY as 1 and MilliSecond as 1.
		/// </summary>
		private MamtEnum.CoordTypeEnum m_outputCoord = MamtEnum.CoordTypeEnum.TKY;//-d : 取得座標体系
		private MamtEnum.CoordFormatEnum m_outputFormat = MamtEnum.CoordFormatEnum.MilliSecond;//-a : 出力座標

		private MamtEnum.TyoumeFormatEnum m_outputTyome = MamtEnum.TyoumeFormatEnum.On ;//-c : 丁目データ出力
		private MamtEnum.NumberFormatEnum m_outputNumber = MamtEnum.NumberFormatEnum.Zenkaku;//-f : 番地の半角全角
		private MamtEnum.YomiFormatEnum m_outputYomi = MamtEnum.YomiFormatEnum.Hiragana;//-y : 読みデータ相当部出力

		
		/// <summary>
		/// 検索キー
		/// </summary>
		public string Key
		{
			get
			{
				return m_Key;
			}
			set
			{
				m_Key = value;
			}
		}
		/// <summary>
		/// 最大件数
		/// </summary>
		public int MaxCount
		{
			get
			{
				return m_maxCount;
			}
			set
			{
				m_maxCount = value;
			}
		}

		/// <summary>
		/// モード
		/// </summary>
		public MamtEnum.AddressKeyModeEnum Mode
		{
			get
			{
				return m_mode;
			}
			set
			{
				m_mode = value;
			}
		}

		/// <summary>
		/// キーの形式
		/// </summary>
		public MamtEnum.KeyTypeEnum KeyType
		{
			get
			{
				return m_keyType;
			}
			set
			{
				m_keyType = value;
			}
		}

		/// <summary>
		/// 座標体系
		/// </summary>
		public MamtEnum.CoordTypeEnum OutputCoord
		{
			get
			{
				return m_outputCoord;
			}
			set
			{
				m_outputCoord = value;
			}
		}

		/// <summary>
		/// 座標値の出力
		/// </summary>
		public MamtEnum.CoordFormatEnum OutputFormat
		{
			get
			{
				return m_outputFormat;
			}
			set
			{
				m_outputFormat = value;
			}
		}

		/// <summary>
		/// 丁目データの出力
		/// </summary>
		public MamtEnum.TyoumeFormatEnum OutputTyoume
		{
			get
			{
				return m_outputTyome;
			}
			set
			{
				m_outputTyome = value;
			}
		}

		/// <summary>
		/// 番地の半角全角
		/// </summary>
		public MamtEnum.NumberFormatEnum OutputNumber
		{
			get
			{
				return m_outputNumber;
			}
			set
			{
				m_outputNumber = value;
			}
		}

		/// <summary>
		/// 読み相当部の取得
		/// </summary>
		public MamtEnum.YomiFormatEnum OutputYomi
		{
			get
			{
				return m_outputYomi;
			}
			set
			{
				m_outputYomi = value;
			}
		}

		/// <summary>
		///  パラメーターファイルの作成
		/// </summary>
		/// <param name="filePath">パスファイル</param>
		/// <param name="option">オプション</param>
		internal void Write( string filePath, uint option )
		{
			Encoding eci = System.Text.Encoding.GetEncoding(932);
		
			// GetTempFileName creates the file immediately, so every path after this point has to
			// deal with removing it.
			string tempPath = System.IO.Path.GetTempFileName();

			try
			{
				using (StreamWriter sw = new StreamWriter(tempPath, false, eci))
				{
					// 住所値検索用B型パラメータを出力
					sw.WriteLine(1);
					// A fixed leading 1 precedes this line. The mode comes second and the key
					// third, and since fields are read by position, inserting or reordering lines
					// shifts every later value.
					sw.WriteLine((int)m_mode);
					// The key is written raw on one line. A null key writes an empty line, and a
					// key containing a line break would occupy more than its one field.
					sw.WriteLine(m_Key);
					sw.WriteLine(m_maxCount);
					sw.WriteLine((int)m_keyType);
					sw.WriteLine((int)m_outputCoord);
					sw.WriteLine((int)m_outputFormat);
					sw.WriteLine((int)m_outputTyome);
					sw.WriteLine((int)m_outputNumber);
					sw.WriteLine((int)m_outputYomi);
					// The option word comes last, followed by the empty line that ends the record.
					sw.WriteLine(option);
					sw.WriteLine("");
				}
			}
			catch(Exception )
			{
				// On a write failure the temp file is deleted and a FindAddressException with a
				// fixed message replaces the original error.
				System.IO.File.Delete(tempPath);
				throw new FindException.FindAddressException("パラメータファイルの作成ができません。");
			}

			{
				// ライセンス済みファイルを作成する
				MParamFile code = new MParamFile();
				// EncodeFile converts the temp file into the file at filePath. A false result
				// throws the same exception.
				if (!code.EncodeFile(tempPath, filePath))
				{
					throw new FindException.FindAddressException("パラメータファイルの作成ができません。");
				}

				// Cleanup failures are swallowed so they never fail the call.
				try
				{
					if (System.IO.File.Exists(tempPath))
					{
						System.IO.File.Delete(tempPath);
					}
				}
				catch (Exception )
				{
				}
			}
		}
	}
}
