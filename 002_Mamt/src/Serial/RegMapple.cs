/*
 * Decides whether the library may run, either as a time-limited trial or against a license code.
 * CertifyOnly records a first-use date in the current user's registry, reads it back, then looks
 * for a license file in the working directory or beside the assembly. If no code line is found, it
 * grants a trial while the start date plus 60 days has not passed. Otherwise it hands a
 * 29-character code to LfxFunc for verification. The remaining methods expose the outcome: the
 * trial flag, the start date, the trial length and the option bits that LfxFunc returns.
 */
using System;
using System.IO;
using System.Reflection;
using Microsoft.Win32;

namespace Serial
{
    class RegMapple
    {
        /// <summary>
        /// These are the two special states of _g_dwMagic: not yet checked, and error. Any other
        /// cached value lets later calls skip the head check.
        /// </summary>
        const int MAGICCODE_NOCHECK = 0;
        const int MAGICCODE_ERROR = -1;
        // 暗号化キー
        const string m_criptKey = "changeme";
        // レジストリのキー名
        const string m_regKeyName = "param01";
        // SDK試用期間用の日数
        const int m_takeDate = 60;

        /// <summary>
        /// The cache lives on the instance, so a new RegMapple repeats the head check.
        /// </summary>
        int _g_dwMagic = MAGICCODE_NOCHECK;
        uint m_option = 0;
        bool m_isTrial;
        System.DateTime m_installDate = new System.DateTime();

        /// <summary>
        /// 試用期間中かを取得する
        /// </summary>
        /// <returns>試用中はTrue</returns>
        internal bool IsTrial()
        {
            return m_isTrial;
        }

        /// <summary>
        /// 試用期間用の日数を取得する
        /// </summary>
        /// <returns>試用期間用の日数</returns>
        internal int GetTrialDate()
        {
            return m_takeDate;
        }

        /// <summary>
        /// 試用期間の開始日時を取得する
        /// </summary>
        internal System.DateTime GetInstallDate()
        {
            return m_installDate;
        }

        /// <summary>
        /// 検索オプションを取得する
        /// </summary>
        internal uint GetOption()
        {
            return m_option;
        }
        
        /// <summary>
        /// ライセンスの認証を行います。
        /// ライセンスファイルが無い場合は、試用期間内かを調べます。
        /// </summary>
        /// <returns>試用期間内または認証に成功したらtrue、それ以外はfalse</returns>
        internal bool CertifyOnly()
        {
            // The encrypted start date is written only when the value is missing. An existing
            // value is never overwritten, so the trial counts from the first run.
            using( RegistryKey objParentKey = Registry.CurrentUser.OpenSubKey( "SOFTWARE\\Gardezo\\Product Keys\\Mapple G-SDK Ver.1" ) )
            {
                //試用開始時点の日付を取得
                if( objParentKey == null || objParentKey.GetValue( m_regKeyName ) == null )
                {
                    using( RegistryKey ioParentKey = Registry.CurrentUser.CreateSubKey( "SOFTWARE\\Gardezo\\Product Keys\\Mapple G-SDK Ver.1" ) )
                    {
                        string sInstallDate = Cripter.EncryptString( DateTime.Now.ToString( "yyyy/MM/dd" ), m_criptKey );
                        ioParentKey.SetValue( m_regKeyName, sInstallDate );
                    }
                }
            }

			// The key is reopened to read the date back. If it is still absent, for example
			// because creating the key failed to store it, the check fails.
			using( RegistryKey clsRegKey = Registry.CurrentUser.OpenSubKey( "SOFTWARE\\Gardezo\\Product Keys\\Mapple G-SDK Ver.1" ) )
			{
            
				if( clsRegKey == null || clsRegKey.GetValue( m_regKeyName ) == null )
				{
					return false;
				}

				string sInstallDate = Cripter.DecryptString( clsRegKey.GetValue( m_regKeyName ).ToString(), m_criptKey );
            	
				m_installDate = DateTime.Parse( sInstallDate );
			}

			// ライセンスファイルが無いかファイルに何も書いてない場合はtrial
			// 試用期間を過ぎていたらfalse
			String strSerial = "./Mpg.lic";
			String strCode = "";

			// The fallback path comes from the executing assembly's CodeBase URI, turned into a
			// local directory.
			if ( File.Exists( strSerial ) == false ) {
				//	カレント・ディレクトリを見て No!の場合は dll の発生した
				//	パスにある Mpg.lic を見にいく

				Uri uri = new Uri( Assembly.GetExecutingAssembly().CodeBase );
				strSerial = Path.GetDirectoryName( uri.LocalPath ) + @"\Mpg.lic";
			}

			if ( File.Exists( strSerial ) == true ) {
				FileStream fs = File.OpenRead( strSerial );
				using (StreamReader sr = new StreamReader(fs)) {
					String strValue = "";

					// The code is the first line that is non-empty and does not start with ';' or
					// '#'. Every later line is ignored.
					while ((strValue= sr.ReadLine()) != null) {
						if (strValue.IndexOf(";") != 0 && strValue.IndexOf("#") != 0) {
							if (strValue != "") {
								strCode = strValue;
								break;
							}
						}
					}
				}
			}

			if ( strCode.Length == 0 ) {
				// The stored date has no time part, so a start on day D is accepted through day
				// D+60 inclusive, and the trial clears the option bits.
				if ( m_installDate.AddDays( m_takeDate ) >= DateTime.Today ) {
					m_option = 0;		// trial用なので、空にする
					m_isTrial = true;
					return true;
				}else{
					return false;
				}
			}else{
				// A code of any other length fails without consulting LfxFunc.
				if ( strCode.Length != 29 ) {
					return false;
				}
			}
				
			// The first five characters form the head, which is compared with the head that
			// LfxReadEnv reports.
			String strHead = strCode.Substring(0, 5);
			bool bMagic = false;
			uint dwMagic = 0;
			uint option2 = 0;
			LfxFunc lfx = new LfxFunc();
		
			if ( _g_dwMagic == MAGICCODE_NOCHECK ) {
				String strHead2 = "";

				//	Check Head Code
				if ( lfx.LfxReadEnv( "", ref strHead2, ref dwMagic, ref m_option, ref option2 ) == true ) {
					strHead2.ToUpper();
					if ( strHead2 == strHead ) {
						bMagic = true;
						_g_dwMagic = (int)dwMagic;
					}
				}
			}else if ( _g_dwMagic != MAGICCODE_ERROR ) {
				// Later calls reuse the cached magic value instead of reading the environment
				// again.
				dwMagic = (uint)_g_dwMagic;		// 毎回ヘッドをチェックする必要なし
				bMagic = true;
			}
			if ( bMagic ) {
				// LfxCertify checks the full code against the magic value and may update m_option,
				// which GetOption later returns.
				if ( lfx.LfxCertify( strCode, dwMagic, ref m_option, ref option2 ) == false ) {
					return false;
				}
			}else{                      
				return false;
			}          
			return true;
		}
	}
}
