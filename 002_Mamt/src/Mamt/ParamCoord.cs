/*
 * Holds the inputs for a coordinate-to-address lookup and writes them out as a parameter file.
 * Callers set the point, datum, coordinate format and output options through properties. Write
 * then puts one value per line into a temporary code page 932 text file and passes that file to
 * MParamFile.EncodeFile, which produces the file at filePath. The defaults are the TKY datum,
 * millisecond format, chome output on, full-width numbers and hiragana readings.
 */
using System;
using System.IO;
using System.Text;

namespace Mamt
{
	/// <summary>
	/// 座標入りパラメータ
	/// </summary>
	public class ParamCoord
	{
		/// <summary>
		/// X and Y start at 0.0 and are never range-checked here, so an unset point is written as
		/// zeros.
		/// </summary>
		private double m_ptX = 0.0;
		private double m_ptY = 0.0;
		private MamtEnum.CoordTypeEnum m_inputCoord = MamtEnum.CoordTypeEnum.TKY;
		private MamtEnum.CoordFormatEnum m_inputFormat = MamtEnum.CoordFormatEnum.MilliSecond;
		private MamtEnum.TyoumeFormatEnum m_outputTyome = MamtEnum.TyoumeFormatEnum.On ;
		private MamtEnum.NumberFormatEnum m_outputNumber = MamtEnum.NumberFormatEnum.Zenkaku;
		private MamtEnum.YomiFormatEnum m_outputYomi = MamtEnum.YomiFormatEnum.Hiragana;

		/// <summary>
		/// X座標
		/// </summary>
		public double X
		{
			get
			{
				return m_ptX;
			}
			set {
				m_ptX = value;
			}
		}

		/// <summary>
		/// Y座標  
		/// </summary>
		public double Y
		{
			get
			{
				return m_ptY;
			}
			set
			{
				m_ptY = value;
			}
		}

		/// <summary>
		/// 入力座標
		/// </summary>
		public MamtEnum.CoordTypeEnum InputCoord
		{
			get
			{
				return m_inputCoord;
			}
			set
			{
				m_inputCoord = value;
			}
		}
		/// <summary>
		/// 入力座標格納形式
		/// </summary>
		public MamtEnum.CoordFormatEnum InputFormat
		{
			get
			{
				return m_inputFormat;
			}
			set
			{
				m_inputFormat = value;
			}
		}
		/// <summary>
		/// 丁目データ出力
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
		/// 読みデータ相当部出力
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
		
			// GetTempFileName creates an empty file on disk right away, which is why the later
			// steps delete tempPath.
			string tempPath = System.IO.Path.GetTempFileName();

			try
			{
				using (StreamWriter sw = new StreamWriter(tempPath, false, eci))
				{
					// 座標逆引き用B型パラメータを出力
					sw.WriteLine(4000);
					// The first value written is a fixed leading 4000. After it, Y comes before X,
					// and the reader takes fields by position, so swapping these two lines swaps
					// the axes in the file.
					sw.WriteLine(this.m_ptY);
					sw.WriteLine(this.m_ptX);
					// Enums are written as their integer values, for example JGD as 2 and
					// DegMinSec as 7, so renumbering the MamtEnum members changes the file
					// contents.
					sw.WriteLine((int)this.m_inputCoord);
					sw.WriteLine((int)this.m_inputFormat);
					sw.WriteLine((int)this.m_outputTyome);
					sw.WriteLine((int)this.m_outputNumber);
					sw.WriteLine((int)this.m_outputYomi);
					// The caller's option word goes last, followed by an empty line that ends the
					// record.
					sw.WriteLine(option);
					sw.WriteLine("");
				}
			}
			catch(Exception )
			{
				// On any write failure the partial temp file is removed. The error is then
				// rethrown as FindAddressException with a fixed message, and the original
				// exception is dropped.
				System.IO.File.Delete(tempPath);
				throw new FindException.FindAddressException("パラメータファイルの作成ができません。");
			}

			{
				// ライセンス済みファイルを作成する
				MParamFile code = new MParamFile();
				// EncodeFile turns the plain temp file into the final file at filePath. A false
				// result raises the same exception as a write failure.
				if (!code.EncodeFile(tempPath, filePath))
				{
					throw new FindException.FindAddressException("パラメータファイルの作成ができません。");
				}

				// Removing the temp file is best-effort. Exceptions here are swallowed, so a
				// leftover temp file never fails a call that has already produced its output.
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
