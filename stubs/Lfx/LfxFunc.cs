// Stand-in for the licence verifier (LfxFunc) that RegMapple calls for a licence code in Mpg.lic.
// The real verifier cannot be had: this one reads no licence environment and certifies no code,
// so a licence code is always refused; the 60-day trial without Mpg.lic is unaffected.
namespace Serial
{
	internal class LfxFunc
	{
		/// <summary>
		/// ライセンス環境の読み込み(常に失敗)
		/// </summary>
		internal bool LfxReadEnv(string path, ref string head, ref uint magic, ref uint option, ref uint option2)
		{
			return false;
		}

		/// <summary>
		/// ライセンスコードの認証(常に拒否)
		/// </summary>
		internal bool LfxCertify(string code, uint magic, ref uint option, ref uint option2)
		{
			return false;
		}
	}
}
