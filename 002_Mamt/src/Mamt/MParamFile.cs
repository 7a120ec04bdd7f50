using System;
using System.IO;
using Serial;

namespace Mamt
{
	/// <summary>
	/// Mamt.exe に渡すパラメーターファイルを作成するクラスです。
	/// ファイルは CProofEnv のヘッダーに続けて、パラメーター(Shift-JISのテキスト)が入ります。
	/// </summary>
	internal class MParamFile
	{
		/// <summary>
		/// ヘッダーの製品名(5文字)
		/// </summary>
		internal const string Product = "MAMTP";

		/// <summary>
		/// ヘッダーの種類コード(B型パラメータ)
		/// </summary>
		internal const uint Version = 1;

		/// <summary>
		/// ライセンス済みファイルを作成する
		/// </summary>
		/// <param name="source">パラメーターのテキストファイル</param>
		/// <param name="destination">作成するパラメーターファイル</param>
		/// <returns>作成できたらtrue</returns>
		internal bool EncodeFile(string source, string destination)
		{
			try
			{
				byte[] body = File.ReadAllBytes(source);
				CProofEnv env = new CProofEnv();
				env.Product = Product;
				env.Version = Version;
				using (BinaryWriter bw = new BinaryWriter(File.Create(destination)))
				{
					env.SerializeWriter(bw);
					bw.Write(body);
				}
				return true;
			}
			catch (Exception)
			{
				return false;
			}
		}
	}
}
